' Defines the tax groups that XmlSerializer maps to gIBSCBS and its children in the NF-e
' namespace. gIBS_CBS is the top level: vBC, then a gIBSUF group, a gIBSMun group, vIBS, then a
' gCBS group. Each of those three rate groups has the same shape: a rate string, a gDif subgroup,
' a gRed subgroup, then a value string. Every amount and rate is kept as text, and any member left
' Nothing is omitted, so callers fill only the groups and subgroups they need.
Imports System
Imports System.Xml.Serialization
Imports System.Xml.Schema

<System.Serializable(), _
System.Xml.Serialization.XmlRootAttribute("gCBS", DataType:="String", IsNullable:=False, [Namespace]:="http://www.portalfiscal.inf.br/nfe")> _
Partial Public Class gCBS

    ''' <summary>
    ''' These backing fields are private, so the serializer skips them; only the gDifCBS and gRedCBS
    ''' properties below reach the XML.
    ''' </summary>
    Private _gDifCBS As gDifCBS
    Private _gRedCBS As gRedCBS

    ''' <summary>
    ''' Order fixes the element sequence pCBS, gDif, gRed, vCBS. XmlSerializer throws when it is
    ''' created if any element member of the class lacks an Order.
    ''' </summary>
    <System.Xml.Serialization.XmlElementAttribute(ElementName:="pCBS", Order:=1)> _
    Public pCBS As String = Nothing

    ''' <summary>
    ''' Written under the element name gDif, not the property name, with the content of a gDifCBS:
    ''' pDif then vDif.
    ''' </summary>
    <System.Xml.Serialization.XmlElementAttribute("gDif", Order:=2)> _
    Public Property gDifCBS As gDifCBS
        Get
            Return _gDifCBS
        End Get
        Set(ByVal value As gDifCBS)
            _gDifCBS = value
        End Set
    End Property

    ''' <summary>
    ''' Written as gRed holding pRedAliq then pAliqEfet; leaving it Nothing drops the whole
    ''' subgroup.
    ''' </summary>
    <System.Xml.Serialization.XmlElementAttribute("gRed", Order:=3)> _
    Public Property gRedCBS As gRedCBS
        Get
            Return _gRedCBS
        End Get
        Set(ByVal value As gRedCBS)
            _gRedCBS = value
        End Set
    End Property

    <System.Xml.Serialization.XmlElementAttribute(ElementName:="vCBS", Order:=4)> _
    Public vCBS As String = Nothing

End Class

<System.Serializable(), _
System.Xml.Serialization.XmlRootAttribute("gRed", DataType:="String", IsNullable:=False, [Namespace]:="http://www.portalfiscal.inf.br/nfe")> _
Partial Public Class gDifCBS

    ''' <summary>
    ''' When this class is nested in gCBS, its element name comes from the parent's gDif attribute.
    ''' The gRed root name is used only if the class is serialized on its own.
    ''' </summary>
    <System.Xml.Serialization.XmlElementAttribute(ElementName:="pDif", Order:=1)> _
    Public pDif As String = Nothing

    <System.Xml.Serialization.XmlElementAttribute(ElementName:="vDif", Order:=2)> _
    Public vDif As String = Nothing

End Class

<System.Serializable(), _
 System.Xml.Serialization.XmlRootAttribute("gRed", DataType:="String", IsNullable:=False, [Namespace]:="http://www.portalfiscal.inf.br/nfe")> _
Partial Public Class gDifIBSMun

    ''' <summary>
    ''' Same two-field layout as gDifCBS, reached through gIBSMun.gDifIBSMun.
    ''' </summary>
    <System.Xml.Serialization.XmlElementAttribute(ElementName:="pDif", Order:=1)> _
    Public pDif As String = Nothing

    <System.Xml.Serialization.XmlElementAttribute(ElementName:="vDif", Order:=2)> _
    Public vDif As String = Nothing

End Class

<System.Serializable(), _
System.Xml.Serialization.XmlRootAttribute("gIBSMun", DataType:="String", IsNullable:=False, [Namespace]:="http://www.portalfiscal.inf.br/nfe")> _
Partial Public Class gIBSMun

    ''' <summary>
    ''' Each property below wraps one of these fields with no extra logic, so reading returns
    ''' exactly what was last assigned, Nothing included.
    ''' </summary>
    Private _gDifIBSMun As gDifIBSMun
    Private _gRedIBSMun As gRedIBSMun
    Private _vIBSMun As String

    <System.Xml.Serialization.XmlElementAttribute(ElementName:="pIBSMun", Order:=1)> _
    Public pIBSMun As String = Nothing

    ''' <summary>
    ''' This is written as gDif. The property name gDifIBSMun never reaches the XML.
    ''' </summary>
    <System.Xml.Serialization.XmlElementAttribute("gDif", Order:=2)> _
    Public Property gDifIBSMun As gDifIBSMun
        Get
            Return _gDifIBSMun
        End Get
        Set(ByVal value As gDifIBSMun)
            _gDifIBSMun = value
        End Set
    End Property

    <System.Xml.Serialization.XmlElementAttribute("gRed", Order:=3)> _
    Public Property gRedIBSMun As gRedIBSMun
        Get
            Return _gRedIBSMun
        End Get
        Set(ByVal value As gRedIBSMun)
            _gRedIBSMun = value
        End Set
    End Property

    ''' <summary>
    ''' _vIBSMun has no initializer, but a String field starts as Nothing anyway, so vIBSMun is
    ''' likewise omitted until it is set.
    ''' </summary>
    <System.Xml.Serialization.XmlElementAttribute("vIBSMun", Order:=4)> _
    Public Property vIBSMun As String
        Get
            Return _vIBSMun
        End Get
        Set(ByVal value As String)
            _vIBSMun = value
        End Set
    End Property

End Class

<System.Serializable(), _
System.Xml.Serialization.XmlRootAttribute("gRed", DataType:="String", IsNullable:=False, [Namespace]:="http://www.portalfiscal.inf.br/nfe")> _
Partial Public Class gRedIBSMun

    ''' <summary>
    ''' pRedAliq is written before pAliqEfet; both are text, so any numeric formatting is the
    ''' caller's job.
    ''' </summary>
    <System.Xml.Serialization.XmlElementAttribute(ElementName:="pRedAliq", Order:=1)> _
    Public pRedAliq As String = Nothing

    <System.Xml.Serialization.XmlElementAttribute(ElementName:="pAliqEfet", Order:=2)> _
    Public pAliqEfet As String = Nothing

End Class

<System.Serializable(), _
System.Xml.Serialization.XmlRootAttribute("gIBSUF", DataType:="String", IsNullable:=False, [Namespace]:="http://www.portalfiscal.inf.br/nfe")> _
Partial Public Class gIBSUF
    ''' <summary>
    ''' Mirrors gIBSMun: pIBSUF, gDif, gRed, vIBSUF, with private backing fields that the serializer
    ''' ignores.
    ''' </summary>
    Private _gDifIBSUF As gDifIBSUf
    Private _gRedIBSUf As gRedIBSUf
    Private _vIBSUF As String

    <System.Xml.Serialization.XmlElementAttribute(ElementName:="pIBSUF", Order:=1)> _
    Public pIBSUF As String = Nothing

    <System.Xml.Serialization.XmlElementAttribute("gDif", Order:=2)> _
    Public Property gDifIBSUF As gDifIBSUf
        Get
            Return _gDifIBSUF
        End Get
        Set(ByVal value As gDifIBSUf)
            _gDifIBSUF = value
        End Set
    End Property

    <System.Xml.Serialization.XmlElementAttribute("gRed", Order:=3)> _
    Public Property gRedIBSUf As gRedIBSUf
        Get
            Return _gRedIBSUf
        End Get
        Set(ByVal value As gRedIBSUf)
            _gRedIBSUf = value
        End Set
    End Property

    <System.Xml.Serialization.XmlElementAttribute("vIBSUF", Order:=4)> _
    Public Property vIBSUF As String
        Get
            Return _vIBSUF
        End Get
        Set(ByVal value As String)
            _vIBSUF = value
        End Set
    End Property

End Class

<System.Serializable(), _
System.Xml.Serialization.XmlRootAttribute("gRed", DataType:="String", IsNullable:=False, [Namespace]:="http://www.portalfiscal.inf.br/nfe")> _
Partial Public Class gDifIBSUf

    <System.Xml.Serialization.XmlElementAttribute(ElementName:="pDif", Order:=1)> _
    Public pDif As String = Nothing

    <System.Xml.Serialization.XmlElementAttribute(ElementName:="vDif", Order:=2)> _
    Public vDif As String = Nothing

End Class


<System.Serializable(), _
System.Xml.Serialization.XmlRootAttribute("gIBSCBS", DataType:="String", IsNullable:=False, [Namespace]:="http://www.portalfiscal.inf.br/nfe")> _
Partial Public Class gIBS_CBS

    ''' <summary>
    ''' vBC comes first, then the state group, the municipal group, vIBS and the CBS group. The
    ''' three groups are public fields, not properties, and any group left Nothing is not written.
    ''' </summary>
    <System.Xml.Serialization.XmlElementAttribute(ElementName:="vBC", Order:=1)> _
    Public vBC As String = Nothing

    <System.Xml.Serialization.XmlElementAttribute(ElementName:="gIBSUF", Order:=2)> _
    Public gIBSUF As gIBSUF

    <System.Xml.Serialization.XmlElementAttribute(ElementName:="gIBSMun", Order:=3)> _
    Public gIBSMun As gIBSMun

    <System.Xml.Serialization.XmlElementAttribute(ElementName:="vIBS", Order:=4)> _
    Public vIBS As String = Nothing

    <System.Xml.Serialization.XmlElementAttribute(ElementName:="gCBS", Order:=5)> _
    Public gCBS As gCBS

End Class

<System.Serializable(), _
System.Xml.Serialization.XmlRootAttribute("gRed", DataType:="String", IsNullable:=False, [Namespace]:="http://www.portalfiscal.inf.br/nfe")> _
Partial Public Class gRedCBS

    ''' <summary>
    ''' gRedCBS, gRedIBSUf and gRedIBSMun share this layout but are separate types, so a value of
    ''' one cannot be assigned to another group's gRed property.
    ''' </summary>
    <System.Xml.Serialization.XmlElementAttribute(ElementName:="pRedAliq", Order:=1)> _
    Public pRedAliq As String = Nothing

    <System.Xml.Serialization.XmlElementAttribute(ElementName:="pAliqEfet", Order:=2)> _
    Public pAliqEfet As String = Nothing

End Class

<System.Serializable(), _
System.Xml.Serialization.XmlRootAttribute("gRed", DataType:="String", IsNullable:=False, [Namespace]:="http://www.portalfiscal.inf.br/nfe")> _
Partial Public Class gRedIBSUf

    <System.Xml.Serialization.XmlElementAttribute(ElementName:="pRedAliq", Order:=1)> _
    Public pRedAliq As String = Nothing

    <System.Xml.Serialization.XmlElementAttribute(ElementName:="pAliqEfet", Order:=2)> _
    Public pAliqEfet As String = Nothing

End Class
