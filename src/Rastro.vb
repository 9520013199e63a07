' Maps the rastro element of the NF-e namespace to five string fields, which XmlSerializer writes
' as child elements in Order 1 to 5. Any field left Nothing is left out of the output.
Imports System
Imports System.Xml.Serialization
Imports System.Xml.Schema

<System.Serializable(), _
 System.Xml.Serialization.XmlRootAttribute("rastro", DataType:="String", IsNullable:=False, [Namespace]:="http://www.portalfiscal.inf.br/nfe")> _
Partial Public Class rastro

    ''' <summary>
    ''' All five values are stored and written as given, so quantities and dates must already be
    ''' text in the form the XML needs.
    ''' </summary>
    <System.Xml.Serialization.XmlElementAttribute(ElementName:="nLote", Order:=1)> _
    Public nLote As String = Nothing

    <System.Xml.Serialization.XmlElementAttribute(ElementName:="qLote", Order:=2)> _
    Public qLote As String = Nothing

    <System.Xml.Serialization.XmlElementAttribute(ElementName:="dFab", Order:=3)> _
    Public dFab As String = Nothing

    <System.Xml.Serialization.XmlElementAttribute(ElementName:="dVal", Order:=4)> _
    Public dVal As String = Nothing

    <System.Xml.Serialization.XmlElementAttribute(ElementName:="cAgreg", Order:=5)> _
    Public cAgreg As String = Nothing

End Class
