' Maps the infRespTec element of the NF-e namespace to six string fields, written as child
' elements in the given Order, CNPJ first and hashCSRT last. Any field left Nothing is omitted.
Imports System
Imports System.Xml.Serialization
Imports System.Xml.Schema

<System.Serializable(), _
 System.Xml.Serialization.XmlRootAttribute("infRespTec", DataType:="String", IsNullable:=False, [Namespace]:="http://www.portalfiscal.inf.br/nfe")> _
Public Class infRespTec

    <System.Xml.Serialization.XmlElementAttribute(ElementName:="CNPJ", Order:=1)> _
    Public CNPJ As String = Nothing

    <System.Xml.Serialization.XmlElementAttribute(ElementName:="xContato", Order:=2)> _
    Public xContato As String = Nothing

    <System.Xml.Serialization.XmlElementAttribute(ElementName:="email", Order:=3)> _
    Public email As String = Nothing

    <System.Xml.Serialization.XmlElementAttribute(ElementName:="fone", Order:=4)> _
    Public fone As String = Nothing

    ''' <summary>
    ''' idCSRT and hashCSRT are written only when set, so the group can be emitted with just the
    ''' first four fields.
    ''' </summary>
    <System.Xml.Serialization.XmlElementAttribute(ElementName:="idCSRT", Order:=5)> _
    Public idCSRT As String = Nothing

    <System.Xml.Serialization.XmlElementAttribute(ElementName:="hashCSRT", Order:=6)> _
    Public hashCSRT As String = Nothing

End Class
