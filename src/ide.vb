' Builds the identification header of the invoice. Several properties read and write shared
' Variaveis state instead of instance fields, so setting cUF or modelo on one instance changes
' what every ide, and any other reader of Variaveis, sees. The tpEmis setter also fills the
' contingency fields from dhEmi, which ties it to the order in which fields are assigned.
Imports System.Xml.Serialization

<Serializable()>
<XmlRoot("ide", Namespace:="http://www.portalfiscal.inf.br/nfe", DataType:="String", IsNullable:=False)>
Public Class ide
    Private Util As New Util
    Public Sub New()
    End Sub

    ''' <summary>
    ''' The getter passes the shared Variaveis.UF through Util.UF_N with False, while the setter
    ''' stores the raw value. The element therefore holds whatever UF_N returns for the stored
    ''' value.
    ''' </summary>
    <XmlElement(Order:=1, ElementName:="cUF")> Public Property cUF() As String
        Get
            Return Util.UF_N(Variaveis.UF, False)
        End Get
        Set(value As String)
            Variaveis.UF = value
        End Set
    End Property
    <XmlElement(Order:=2, ElementName:="cNF")> Public cNF As String = Nothing
    <XmlElement(Order:=3, ElementName:="natOp")> Public natOp As String = Nothing
    <XmlElement(Order:=4, ElementName:="indPag")> Public indPag As String = Nothing
    <XmlElement(Order:=5, ElementName:="mod")> Public Property modelo() As Tipos.TModelo_Sintegra
        Get
            Return Variaveis.modSintegra
        End Get
        Set(value As Tipos.TModelo_Sintegra)
            Variaveis.modSintegra = value
        End Set
    End Property

    <XmlElement(Order:=6, ElementName:="serie")> Public serie As String = Nothing
    <XmlElement(Order:=7, ElementName:="nNF")> Public nNF As String = Nothing
    <XmlElement(Order:=8, ElementName:="dhEmi")> Public dhEmi As String = Nothing
    <XmlElement(Order:=9, ElementName:="dhSaiEnt")> Public dhSaiEnt As String = Nothing
    ''' <summary>
    ''' tpNF and idDest are enums with defaults, so they are always written even when never set.
    ''' </summary>
    <XmlElement(Order:=10, ElementName:="tpNF")> Public tpNF As Tipos.TtpNF = Tipos.TtpNF.Saída
    <XmlElement(Order:=11, ElementName:="idDest")> Public idDest As Tipos.TidDest = Tipos.TidDest.Operacao_interna
    <XmlElement(Order:=12, ElementName:="cMunFG")> Public cMunFG As String = Nothing
    <XmlElement(Order:=13, ElementName:="tpImp")> Public Property tpImp As Tipos.TtpImp
        Get
            Return _tpImp
        End Get
        Set(value As Tipos.TtpImp)
            _tpImp = value
        End Set
    End Property
    ''' <summary>
    ''' Stored as Int32 and converted to and from Tipos.TtpImp in the accessors; the default is
    ''' Sem_Geracao_DANFE.
    ''' </summary>
    Private _tpImp As Int32 = Tipos.TtpImp.Sem_Geracao_DANFE

    <XmlElement(Order:=14, ElementName:="tpEmis")> Public Property tpEmis As Tipos.TtpEmis
        Get
            Return _tpEmis
        End Get
        Set(value As Tipos.TtpEmis)
            _tpEmis = value
            ' Any value other than Emissao_Normal copies dhEmi into dhCont and sets xJust, so
            ' dhEmi must already be set, or dhCont becomes Nothing. During deserialization, dhEmi
            ' (Order 8) is read before tpEmis (Order 14), and any dhCont and xJust elements (Order
            ' 23 and 24) are read later and replace these values.
            If Not (value = Tipos.TtpEmis.Emissao_Normal) Then
                dhCont = dhEmi
                xJust = "sistema de recepcao nfe indisponivel para transmissao normal"
            End If
        End Set
    End Property
    Private _tpEmis As Int32 = Tipos.TtpEmis.Emissao_Normal

    <XmlElement(Order:=15, ElementName:="cDV")> Public cDV As String = Nothing
    ''' <summary>
    ''' The getter reads the shared Variaveis.tpAmb, so the environment written comes from that
    ''' global state.
    ''' </summary>
    <XmlElement(Order:=16, ElementName:="tpAmb")> Public Property tpAmb() As Tipos.TAmbiente
        Get
            Return Variaveis.tpAmb
        End Get
        Set(value As Tipos.TAmbiente)

        End Set
    End Property

    <XmlElement(Order:=17, ElementName:="finNFe")> Public finNFe As String = Nothing
    <XmlElement(Order:=18, ElementName:="indFinal")> Public indFinal As String = Nothing
    <XmlElement(Order:=19, ElementName:="indPres")> Public indPres As String = Nothing
    <XmlElement(Order:=20, ElementName:="indIntermed")> Public indIntermed As String = Nothing
    <XmlElement(Order:=21, ElementName:="procEmi")> Public procEmi As String = Nothing
    <XmlElement(Order:=22, ElementName:="verProc")> Public verProc As String = Nothing
    <XmlElement(Order:=23, ElementName:="dhCont")> Public dhCont As String = Nothing
    <XmlElement(Order:=24, ElementName:="xJust")> Public xJust As String = Nothing
End Class
