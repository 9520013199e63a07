''' <summary>
''' Serializes a DI record as the DI element of the nfe namespace. Its string fields are written in
''' Order 1 to 11, and the nested adi element comes last. The DI_Dados constructor copies the header
''' values, then creates an adi and calls Executar on it through the Gerar_DI base type, so adi
''' fills its own values from the same DI_Dados. Fields left Nothing are omitted from the XML.
''' </summary>
<System.Serializable()> <System.Xml.Serialization.XmlRootAttribute("DI", DataType:="String", IsNullable:=False, Namespace:="http://www.portalfiscal.inf.br/nfe")> _
Public Class DI

    ''' <summary>
    ''' Número do documento da DI / DSI / DA / DRI-E / DRI-T / DA / RE / Numero do PL de importação.
    ''' </summary>
    <System.Xml.Serialization.XmlElement(ElementName:="nDI", Order:=1)> _
    Public nDI As String = Nothing

    <System.Xml.Serialization.XmlElement(ElementName:="dDI", Order:=2)> _
    Public dDI As String = Nothing

    <System.Xml.Serialization.XmlElement(ElementName:="xLocDesemb", Order:=3)> _
    Public xLocDesemb As String = Nothing

    <System.Xml.Serialization.XmlElement(ElementName:="UFDesemb", Order:=4)> _
    Public UFDesemb As String = Nothing

    <System.Xml.Serialization.XmlElement(ElementName:="dDesemb", Order:=5)> _
    Public dDesemb As String = Nothing

    <System.Xml.Serialization.XmlElement(ElementName:="tpViaTransp", Order:=6)> _
    Public tpViaTransp As String = Nothing

    <System.Xml.Serialization.XmlElement(ElementName:="vAFRMM", Order:=7)> _
    Public vAFRMM As String = Nothing

    <System.Xml.Serialization.XmlElement(ElementName:="tpIntermedio", Order:=8)> _
    Public tpIntermedio As String = Nothing

    <System.Xml.Serialization.XmlElement(ElementName:="CNPJ", Order:=9)> _
    Public CNPJ As String = Nothing


    <System.Xml.Serialization.XmlElement(ElementName:="UFTerceiro", Order:=10)> _
    Public UFTerceiro As String = Nothing

    <System.Xml.Serialization.XmlElement(ElementName:="cExportador", Order:=11)> _
    Public cExportador As String = Nothing

    ''' <summary>
    ''' XmlSerializer uses this parameterless constructor when reading XML; it leaves adi as
    ''' Nothing, so no adi element is written unless one is assigned.
    ''' </summary>
    Public Sub New()

    End Sub
    ''' <summary>
    ''' Fills the DI fields and adi from the supplied data. A Nothing argument raises
    ''' NullReferenceException.
    ''' </summary>
    Public Sub New(_DI_Dados As DI_Dados)
        With _DI_Dados
            Me.nDI = .nDI
            Me.dDI = .dDI
            Me.xLocDesemb = .xLocDesemb
            Me.UFDesemb = .UFDesemb
            Me.dDesemb = .dDesemb
            Me.tpViaTransp = .tpViaTransp
            Me.vAFRMM = .vAFRMM
            Me.tpIntermedio = .tpIntermedio
            Me.CNPJ = .CNPJ
            Me.UFTerceiro = .UFTerceiro
            Me.cExportador = .cExportador
        End With
        ' adi must exist before Executar runs, because that call fills the very object that is
        ' serialized as the adi element.
        Me.adi = New adi()
        _Gerar_DI = Me.adi
        _Gerar_DI.Executar(_DI_Dados)

    End Sub
    <System.Xml.Serialization.XmlElement(ElementName:="adi", Order:=12)> _
    Public adi As adi
    ''' <summary>
    ''' Private fields are not serialized; this one only gives a base-typed reference for the
    ''' Executar call.
    ''' </summary>
    Private _Gerar_DI As Gerar_DI
End Class
