' Serializable structure of an event request, in which evento wraps infEvento, and infEvento holds
' the identifying fields and a detEvento detail group. Several infEvento members compute their
' output. Id gains a prefix, cOrgao may be replaced by what Util.UF_N returns, and tpAmb always
' reads a shared global value. Assigning detEvento fills its descEvento from the current tpEvento,
' so tpEvento must be set before detEvento.
Option Explicit On
Option Strict On
Option Infer On

Imports System.Xml
Imports System.Xml.Serialization

<XmlRoot("infEvento", DataType:="String", IsNullable:=False, [Namespace]:="http://www.portalfiscal.inf.br/nfe")> _
<Serializable()> Public Class infEvento
    ''' <summary>
    ''' Private, so it is not serialized; only the cOrgao getter uses it.
    ''' </summary>
    Private Util As New Util
    ''' <summary>
    ''' The setter prepends "ID", so assigning "123" makes Id "ID123".
    ''' </summary>
    <XmlAttribute(AttributeName:="Id")> Property Id As String
        Get
            Return _Id
        End Get
        Set(Value As String)
            _Id = "ID" & Value
        End Set
    End Property
    Private _Id As String = Nothing
    <XmlElement(ElementName:="cOrgao", Order:=1)> Property cOrgao As String
        Get
            ' Passes the stored value to Util.UF_N and returns that result when it is non-empty,
            ' or else the stored value unchanged. The setter keeps the raw value, so reading
            ' cOrgao back can differ from what was assigned.
            Dim _cOrgao As String = Util.UF_N(Me._cOrgao, False)
            If Not String.IsNullOrEmpty(_cOrgao) Then Return _cOrgao
            Return Me._cOrgao
        End Get
        Set(value As String)
            Me._cOrgao = value
        End Set
    End Property
    Private _cOrgao As String = Nothing
    <XmlElement(ElementName:="CNPJ", Order:=3)> Public CNPJ As String = Nothing
    <XmlElement(ElementName:="CPF", Order:=4)> Public CPF As String = Nothing
    <XmlElement(ElementName:="chNFe", Order:=5)> Public chNFe As String = Nothing
    ''' <summary>
    ''' Constants are not serialized, and nothing in this class applies them; dhEvento is a plain
    ''' string written as given.
    ''' </summary>
    Public Const FormatoTempo As String = "yyyy-MM-ddTHH:mm:ss"
    Public Const IncluirFusoHorario As Boolean = True
    <XmlElement(ElementName:="dhEvento", Order:=6)> Public dhEvento As String = Nothing
    <XmlElement(ElementName:="tpEvento", Order:=7)> Public tpEvento As Tipos.TtpEvento
    ''' <summary>
    ''' Order 2 puts tpAmb between cOrgao and CNPJ in the output. The serializer writes only public
    ''' properties that have both get and set, so the empty setter keeps tpAmb in the XML. Any value
    ''' assigned or read in from XML is dropped, and the output always comes from Variaveis.tpAmb at
    ''' the time of serialization.
    ''' </summary>
    <XmlElement(ElementName:="tpAmb", Order:=2)> Public Property tpAmb As Tipos.TAmbiente
        Get
            Return Global.prineTor.Variaveis.tpAmb
        End Get
        Set(value As Tipos.TAmbiente)
        End Set
    End Property
    <XmlElement(ElementName:="nSeqEvento", Order:=8)> Public nSeqEvento As String = Nothing
    <XmlElement(ElementName:="verEvento", Order:=9)> Public verEvento As String = Nothing
    <XmlElement(ElementName:="detEvento", Order:=10)> Public Property detEvento As detEvento
        Get
            Return _detEvento
        End Get
        Set(value As detEvento)
            _detEvento = value
            ' The description follows tpEvento as it is at the moment of assignment; set tpEvento
            ' first, or descEvento reflects the earlier value. The assigned object itself is
            ' changed, so the caller's reference sees the new text. A tpEvento not listed here
            ' leaves the caller's descEvento as it is. Assigning Nothing while tpEvento is a
            ' listed case throws a NullReferenceException.
            Select Case tpEvento
                Case Tipos.TtpEvento.Carta_Correcao
                    _detEvento.descEvento = "Carta de Correcao"
                Case Tipos.TtpEvento.Cancelamento
                    _detEvento.descEvento = "Cancelamento"
                Case Tipos.TtpEvento.ConfirmacaoOperacao
                    _detEvento.descEvento = "Confirmacao da Operacao"
                Case Tipos.TtpEvento.CienciaOperacao
                    _detEvento.descEvento = "Ciencia da Operacao"
                Case Tipos.TtpEvento.DesconhecimentoOperacao
                    _detEvento.descEvento = "Desconhecimento da Operacao"
                Case Tipos.TtpEvento.OperacaoNaoRealizada
                    _detEvento.descEvento = "Operacao nao Realizada"
            End Select
        End Set
    End Property
    Dim _detEvento As detEvento
End Class
<XmlRoot("detEvento", DataType:="String", IsNullable:=False, [Namespace]:="http://www.portalfiscal.inf.br/nfe")> _
<Serializable()> Public Class detEvento
    ''' <summary>
    ''' Fields default to Nothing, so only the elements a caller assigns are written, in Order. The
    ''' infEvento.detEvento setter also fills descEvento for the event types it lists.
    ''' </summary>
    <XmlAttribute(AttributeName:="versao")> Public versao As String = Nothing
    <XmlElement(ElementName:="descEvento", Order:=1)> Public descEvento As String = Nothing
    <XmlElement(ElementName:="nProt", Order:=2)> Public nProt As String = Nothing
    <XmlElement(ElementName:="xJust", Order:=3)> Public xJust As String = Nothing
    <XmlElement(ElementName:="xCorrecao", Order:=4)> Public xCorrecao As String = Nothing
    <XmlElement(ElementName:="xCondUso", Order:=5)> Public xCondUso As String = Nothing
End Class
<XmlRoot("evento", DataType:="String", IsNullable:=False, [Namespace]:="http://www.portalfiscal.inf.br/nfe")> _
<Serializable()> Public Class evento
    ''' <summary>
    ''' This versao attribute belongs to the outer element and is separate from the versao on
    ''' detEvento.
    ''' </summary>
    <XmlAttribute(AttributeName:="versao")> Public versao As String = Nothing
    <XmlElement(ElementName:="infEvento", Order:=1)> Public infEvento As infEvento
End Class
