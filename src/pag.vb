' Defines two alternative shapes for the pag element of the NF-e namespace, plus the detPag entry
' that one of them uses. pag4 holds a list of detPag entries followed by vTroco. pag carries tPag,
' vPag, card and vTroco directly, with no list. Both declare the root name pag, so the class a
' caller serializes decides the layout.
Imports System
Imports System.Xml.Serialization
Imports System.Collections
Imports System.Xml.Schema

<System.Serializable(), _
 System.Xml.Serialization.XmlRootAttribute("detPag", DataType:="String", IsNullable:=False, [Namespace]:="http://www.portalfiscal.inf.br/nfe")> _
Partial Public Class detPag

    <System.Xml.Serialization.XmlElementAttribute(ElementName:="indPag", Order:=1)> _
    Public indPag As String = Nothing

    <System.Xml.Serialization.XmlElementAttribute(ElementName:="tPag", Order:=2)> _
    Public tPag As String = Nothing


    <System.Xml.Serialization.XmlElementAttribute(ElementName:="xPag", Order:=3)> _
    Public xPag As String = Nothing

    <System.Xml.Serialization.XmlElementAttribute(ElementName:="vPag", Order:=4)> _
    Public vPag As String = Nothing


    ''' <summary>
    ''' card's layout comes from its own type; leaving it Nothing leaves the element out.
    ''' </summary>
    <System.Xml.Serialization.XmlElementAttribute(ElementName:="card", Order:=5)> _
    Public card As card

End Class

<System.Serializable(), _
System.Xml.Serialization.XmlRootAttribute("pag", DataType:="String", IsNullable:=False, [Namespace]:="http://www.portalfiscal.inf.br/nfe")> _
Partial Public Class pag4

    ''' <summary>
    ''' Because XmlElement is on a List, each entry is written as its own detPag element with no
    ''' wrapping element. A list left Nothing writes no detPag at all.
    ''' </summary>
    <System.Xml.Serialization.XmlElementAttribute(ElementName:="detPag", Order:=1)> _
    Public detPag As System.Collections.Generic.List(Of detPag)

    <System.Xml.Serialization.XmlElementAttribute(ElementName:="vTroco", Order:=2)> _
    Public vTroco As String = Nothing

End Class

<System.Serializable()> <System.Xml.Serialization.XmlRootAttribute("pag", DataType:="String", IsNullable:=False, Namespace:="http://www.portalfiscal.inf.br/nfe")> _
Public Class pag
    <System.Xml.Serialization.XmlElement(ElementName:="tPag", Order:=1)> _
    Public tPag As String = Nothing
    <System.Xml.Serialization.XmlElement(ElementName:="vPag", Order:=2)> _
    Public vPag As String = Nothing

    <System.Xml.Serialization.XmlElement(ElementName:="card", Order:=3)> _
    Public card As card

    <System.Xml.Serialization.XmlElement(ElementName:="vTroco", Order:=4)> _
    Public vTroco As String = Nothing

End Class
