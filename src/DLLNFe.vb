' Defines the XML shapes read and written by XmlSerializer for NF-e namespace messages: a reply
' record with status, range and protocol fields, an outgoing event batch, event replies that each
' wrap one detail object, and enums whose XmlEnum texts fix the exact strings on the wire. By
' default each public property becomes a child element named after the property, so renaming a
' property changes the XML. TRetEnvEvento holds a list of TRetEvento, each wrapping a
' TRetEventoInfEvento, while TEnvEvento carries the outgoing TEvento items. No validation happens
' here: codes, numbers and timestamps are kept as raw strings apart from the enum-typed fields.
Imports System.Xml.Serialization

''' <summary>
''' Plain holder with no XmlRoot, so it is read and written as a child element under whatever name
''' the containing type gives it; only tpAmb, cUF and mod are typed, and everything else keeps the
''' exact text from the XML.
''' </summary>
Public Class TRetInutNFeInfInut

    ''' <summary>
    ''' Non-nullable enum: if the element is missing on read it stays Producao (XML "1"), and it is
    ''' always written even if never assigned.
    ''' </summary>
    Private _tpAmb As TAmb

    Private _verAplic As String

    Private _cStat As String

    Private _xMotivo As String

    ''' <summary>
    ''' Missing on read leaves RO, the first member, whose XML text is "11"; like tpAmb it is always
    ''' written.
    ''' </summary>
    Private _cUF As TCodUfIBGE

    Private _ano As String

    Private _cNPJ As String

    ''' <summary>
    ''' Nullable so that "element absent" can be told apart from an explicit NFe; modSpecified
    ''' reports which case holds.
    ''' </summary>
    Private _mod As System.Nullable(Of TMod)

    Private _serie As String

    Private _nNFIni As String

    Private _nNFFin As String

    Private _dhRecbto As String

    Private _nProt As String

    Private _id As String

    Public Property tpAmb() As TAmb
        Get
            Return Me._tpAmb
        End Get
        Set
            Me._tpAmb = value
        End Set
    End Property

    Public Property verAplic() As String
        Get
            Return Me._verAplic
        End Get
        Set
            Me._verAplic = value
        End Set
    End Property

    Public Property cStat() As String
        Get
            Return Me._cStat
        End Get
        Set
            Me._cStat = value
        End Set
    End Property

    Public Property xMotivo() As String
        Get
            Return Me._xMotivo
        End Get
        Set
            Me._xMotivo = value
        End Set
    End Property

    Public Property cUF() As TCodUfIBGE
        Get
            Return Me._cUF
        End Get
        Set
            Me._cUF = value
        End Set
    End Property

    Public Property ano() As String
        Get
            Return Me._ano
        End Get
        Set
            Me._ano = value
        End Set
    End Property

    Public Property CNPJ() As String
        Get
            Return Me._cNPJ
        End Get
        Set
            Me._cNPJ = value
        End Set
    End Property

    ''' <summary>
    ''' When nothing was set, the getter falls back to NFe ("55"), so this getter alone cannot show
    ''' whether mod was present; check modSpecified. Any assignment, even of NFe, marks it present.
    ''' </summary>
    Public Property [mod]() As TMod
        Get
            If Me._mod.HasValue Then
                Return Me._mod.Value
            Else
                Return TMod.NFe
            End If
        End Get
        Set
            Me._mod = New System.Nullable(Of TMod)(value)
        End Set
    End Property

    ''' <summary>
    ''' Follows XmlSerializer's XxxSpecified convention: when this returns False, mod is left out of
    ''' the written XML, and the serializer sets it to True when it reads a mod element. XmlIgnore
    ''' keeps it from becoming an element itself.
    ''' </summary>
    <System.Xml.Serialization.XmlIgnoreAttribute()> _
    Public Property modSpecified() As Boolean
        Get
            Return Me._mod.HasValue
        End Get
        Set
            ' Only False has an effect, clearing mod back to no value; setting True without
            ' assigning mod leaves it absent, so assign mod to make it present.
            If (value = False) Then
                Me._mod = New System.Nullable(Of TMod)()
            End If
        End Set
    End Property

    Public Property serie() As String
        Get
            Return Me._serie
        End Get
        Set
            Me._serie = value
        End Set
    End Property

    Public Property nNFIni() As String
        Get
            Return Me._nNFIni
        End Get
        Set
            Me._nNFIni = value
        End Set
    End Property

    Public Property nNFFin() As String
        Get
            Return Me._nNFFin
        End Get
        Set
            Me._nNFFin = value
        End Set
    End Property

    Public Property dhRecbto() As String
        Get
            Return Me._dhRecbto
        End Get
        Set
            Me._dhRecbto = value
        End Set
    End Property

    Public Property nProt() As String
        Get
            Return Me._nProt
        End Get
        Set
            Me._nProt = value
        End Set
    End Property

    ''' <summary>
    ''' With no XmlAttribute, Id is written and read as a child element named Id, not as an
    ''' attribute.
    ''' </summary>
    Public Property Id() As String
        Get
            Return Me._id
        End Get
        Set
            Me._id = value
        End Set
    End Property
End Class

''' <summary>
''' Outgoing event batch written under an envEvento root in the NF-e namespace.
''' </summary>
<System.SerializableAttribute(), _
 System.Xml.Serialization.XmlRootAttribute("envEvento", Namespace:="http://www.portalfiscal.inf.br/nfe")> _
Public Class TEnvEvento

    Private idLoteField As String

    Private eventoField As List(Of TEvento)

    Private versaoField As String

    ''' <summary>
    ''' Starting with an empty list lets callers Add events right after New; setting evento to
    ''' Nothing later brings back a null list, which the serializer leaves out of the written XML.
    ''' </summary>
    Public Sub New()
        MyBase.New
        Me.eventoField = New List(Of TEvento)
    End Sub

    Public Property idLote() As String
        Get
            Return Me.idLoteField
        End Get
        Set
            Me.idLoteField = value
        End Set
    End Property

    ''' <summary>
    ''' Without an XmlElement attribute the items are written inside one wrapping evento element,
    ''' one child per item, unlike TRetEnvEvento.retEvento, whose items sit directly under the root.
    ''' </summary>
    Public Property evento() As List(Of TEvento)
        Get
            Return Me.eventoField
        End Get
        Set
            Me.eventoField = value
        End Set
    End Property

    ''' <summary>
    ''' Written as a child element because it carries no XmlAttribute, unlike the attribute-form
    ''' versao of TRetEnvEvento.
    ''' </summary>
    Public Property versao() As String
        Get
            Return Me.versaoField
        End Get
        Set
            Me.versaoField = value
        End Set
    End Property
End Class

''' <summary>
''' The retEvento root name applies only when this object is the document root; inside TRetEnvEvento
''' each item takes the element name given there.
''' </summary>
<System.SerializableAttribute(), _
 System.Xml.Serialization.XmlRootAttribute("retEvento", Namespace:="http://www.portalfiscal.inf.br/nfe")> _
Public Class TRetEvento

    Private _infEvento As TRetEventoInfEvento

    Private _versao As String

    Public Property infEvento() As TRetEventoInfEvento
        Get
            Return Me._infEvento
        End Get
        Set
            ' Assigning Nothing is ignored, so once set, infEvento cannot be cleared through this
            ' property, and a null from a caller leaves the previous value in place; if the
            ' element is absent on read, it stays Nothing.
            If (Not (value) Is Nothing) Then
                Me._infEvento = New TRetEventoInfEvento
                Me._infEvento = value
            End If
        End Set
    End Property

    Public Property versao() As String
        Get
            Return Me._versao
        End Get
        Set
            Me._versao = value
        End Set
    End Property
End Class

''' <summary>
''' The retEventoInfEvento root name is used only when this object is serialized on its own; nested
''' in TRetEvento it appears as infEvento.
''' </summary>
<System.SerializableAttribute(), _
 System.Xml.Serialization.XmlRootAttribute("retEventoInfEvento", Namespace:="http://www.portalfiscal.inf.br/nfe")> _
Public Class TRetEventoInfEvento

    ''' <summary>
    ''' The initial values here match the enums' first members, so a missing tpAmb or cOrgao element
    ''' reads back as Producao ("1") and Item11 ("11").
    ''' </summary>
    Private _tpAmb As TAmb = TAmb.Producao

    Private _verAplic As String = Nothing

    Private _cOrgao As TCOrgaoIBGE = TCOrgaoIBGE.Item11

    Private _cStat As String = Nothing

    Private _xMotivo As String = Nothing

    Private _chNFe As String = Nothing

    Private _tpEvento As String = Nothing

    Private _xEvento As String = Nothing

    ''' <summary>
    ''' Kept as text, so leading zeros survive a read-then-write round trip and no numeric range is
    ''' checked.
    ''' </summary>
    Private _nSeqEvento As String = Nothing

    Private _emailDest As String = Nothing

    ''' <summary>
    ''' Holds the raw XML string; any parsing into a date and time is left to the caller.
    ''' </summary>
    Private _dhRegEvento As String = Nothing

    Private _nProt As String = Nothing

    Private _id As String = Nothing

    Public Property tpAmb() As TAmb
        Get
            Return Me._tpAmb
        End Get
        Set
            Me._tpAmb = value
        End Set
    End Property

    Public Property verAplic() As String
        Get
            Return Me._verAplic
        End Get
        Set
            Me._verAplic = value
        End Set
    End Property

    Public Property cOrgao() As TCOrgaoIBGE
        Get
            Return Me._cOrgao
        End Get
        Set
            Me._cOrgao = value
        End Set
    End Property

    Public Property cStat() As String
        Get
            Return Me._cStat
        End Get
        Set
            Me._cStat = value
        End Set
    End Property

    Public Property xMotivo() As String
        Get
            Return Me._xMotivo
        End Get
        Set
            Me._xMotivo = value
        End Set
    End Property

    Public Property chNFe() As String
        Get
            Return Me._chNFe
        End Get
        Set
            Me._chNFe = value
        End Set
    End Property

    Public Property tpEvento() As String
        Get
            Return Me._tpEvento
        End Get
        Set
            Me._tpEvento = value
        End Set
    End Property

    Public Property xEvento() As String
        Get
            Return Me._xEvento
        End Get
        Set
            Me._xEvento = value
        End Set
    End Property

    Public Property nSeqEvento() As String
        Get
            Return Me._nSeqEvento
        End Get
        Set
            Me._nSeqEvento = value
        End Set
    End Property

    Public Property emailDest() As String
        Get
            Return Me._emailDest
        End Get
        Set
            Me._emailDest = value
        End Set
    End Property

    Public Property dhRegEvento() As String
        Get
            Return Me._dhRegEvento
        End Get
        Set
            Me._dhRegEvento = value
        End Set
    End Property

    Public Property nProt() As String
        Get
            Return Me._nProt
        End Get
        Set
            Me._nProt = value
        End Set
    End Property

    Public Property Id() As String
        Get
            Return Me._id
        End Get
        Set
            Me._id = value
        End Set
    End Property
End Class

''' <summary>
''' With no XmlEnum attributes, members are written as their own names; for example, CPF becomes the
''' text "CPF".
''' </summary>
Public Enum ItemChoiceType
    CNPJ
    CPF
    IE
End Enum

''' <summary>
''' Same first two members as ItemChoiceType, so a numeric cast keeps CNPJ (0) and CPF (1), but
''' CType(ItemChoiceType.IE, ItemChoiceType1) yields 2, which names no member and cannot be written
''' as XML.
''' </summary>
Public Enum ItemChoiceType1
    CNPJ
    CPF
End Enum

''' <summary>
''' XML text and underlying integer differ: Producao is 0 in code but "1" in XML, and Homologacao is
''' 1 but "2", so never cast the XML digit straight to TAmb.
''' </summary>
Public Enum TAmb
    <System.Xml.Serialization.XmlEnumAttribute("1")> _
    Producao
    <System.Xml.Serialization.XmlEnumAttribute("2")> _
    Homologacao
End Enum

''' <summary>
''' The texts are not contiguous ("17" is followed by "21", "35" by "41"), so reading unlisted text
''' such as "18" makes XmlSerializer throw; underlying values run 0 to 28 in declaration order,
''' unrelated to the texts.
''' </summary>
Public Enum TCOrgaoIBGE
    <System.Xml.Serialization.XmlEnumAttribute("11")> _
    Item11
    <System.Xml.Serialization.XmlEnumAttribute("12")> _
    Item12
    <System.Xml.Serialization.XmlEnumAttribute("13")> _
    Item13
    <System.Xml.Serialization.XmlEnumAttribute("14")> _
    Item14
    <System.Xml.Serialization.XmlEnumAttribute("15")> _
    Item15
    <System.Xml.Serialization.XmlEnumAttribute("16")> _
    Item16
    <System.Xml.Serialization.XmlEnumAttribute("17")> _
    Item17
    <System.Xml.Serialization.XmlEnumAttribute("21")> _
    Item21
    <System.Xml.Serialization.XmlEnumAttribute("22")> _
    Item22
    <System.Xml.Serialization.XmlEnumAttribute("23")> _
    Item23
    <System.Xml.Serialization.XmlEnumAttribute("24")> _
    Item24
    <System.Xml.Serialization.XmlEnumAttribute("25")> _
    Item25
    <System.Xml.Serialization.XmlEnumAttribute("26")> _
    Item26
    <System.Xml.Serialization.XmlEnumAttribute("27")> _
    Item27
    <System.Xml.Serialization.XmlEnumAttribute("28")> _
    Item28
    <System.Xml.Serialization.XmlEnumAttribute("29")> _
    Item29
    <System.Xml.Serialization.XmlEnumAttribute("31")> _
    Item31
    <System.Xml.Serialization.XmlEnumAttribute("32")> _
    Item32
    <System.Xml.Serialization.XmlEnumAttribute("33")> _
    Item33
    <System.Xml.Serialization.XmlEnumAttribute("35")> _
    Item35
    <System.Xml.Serialization.XmlEnumAttribute("41")> _
    Item41
    <System.Xml.Serialization.XmlEnumAttribute("42")> _
    Item42
    <System.Xml.Serialization.XmlEnumAttribute("43")> _
    Item43
    <System.Xml.Serialization.XmlEnumAttribute("50")> _
    Item50
    <System.Xml.Serialization.XmlEnumAttribute("51")> _
    Item51
    <System.Xml.Serialization.XmlEnumAttribute("52")> _
    Item52
    <System.Xml.Serialization.XmlEnumAttribute("53")> _
    Item53
    ''' <summary>
    ''' Item90 and Item91 have no counterpart in TCodUfIBGE, so converting a cOrgao to TCodUfIBGE by
    ''' matching text fails for these two.
    ''' </summary>
    <System.Xml.Serialization.XmlEnumAttribute("90")> _
    Item90
    <System.Xml.Serialization.XmlEnumAttribute("91")> _
    Item91
End Enum

''' <summary>
''' Same texts as TCOrgaoIBGE up to "53" and in the same order, so the underlying values line up (RO
''' and Item11 are both 0, DF and Item53 both 26); a numeric cast between the two holds only within
''' that range.
''' </summary>
Public Enum TCodUfIBGE
    <System.Xml.Serialization.XmlEnumAttribute("11")> _
    RO
    <System.Xml.Serialization.XmlEnumAttribute("12")> _
    AC
    <System.Xml.Serialization.XmlEnumAttribute("13")> _
    AM
    <System.Xml.Serialization.XmlEnumAttribute("14")> _
    RR
    <System.Xml.Serialization.XmlEnumAttribute("15")> _
    PA
    <System.Xml.Serialization.XmlEnumAttribute("16")> _
    AP
    ''' <summary>
    ''' Brackets are needed because To is a VB keyword; the member name is still TO and its XML text
    ''' is "17".
    ''' </summary>
    <System.Xml.Serialization.XmlEnumAttribute("17")> _
    [TO]
    <System.Xml.Serialization.XmlEnumAttribute("21")> _
    MA
    <System.Xml.Serialization.XmlEnumAttribute("22")> _
    PI
    <System.Xml.Serialization.XmlEnumAttribute("23")> _
    CE
    <System.Xml.Serialization.XmlEnumAttribute("24")> _
    RN
    <System.Xml.Serialization.XmlEnumAttribute("25")> _
    PB
    <System.Xml.Serialization.XmlEnumAttribute("26")> _
    PE
    <System.Xml.Serialization.XmlEnumAttribute("27")> _
    AL
    <System.Xml.Serialization.XmlEnumAttribute("28")> _
    SE
    <System.Xml.Serialization.XmlEnumAttribute("29")> _
    BA
    <System.Xml.Serialization.XmlEnumAttribute("31")> _
    MG
    <System.Xml.Serialization.XmlEnumAttribute("32")> _
    ES
    <System.Xml.Serialization.XmlEnumAttribute("33")> _
    RJ
    <System.Xml.Serialization.XmlEnumAttribute("35")> _
    SP
    <System.Xml.Serialization.XmlEnumAttribute("41")> _
    PR
    <System.Xml.Serialization.XmlEnumAttribute("42")> _
    SC
    <System.Xml.Serialization.XmlEnumAttribute("43")> _
    RS
    <System.Xml.Serialization.XmlEnumAttribute("50")> _
    MS
    <System.Xml.Serialization.XmlEnumAttribute("51")> _
    MT
    <System.Xml.Serialization.XmlEnumAttribute("52")> _
    GO
    <System.Xml.Serialization.XmlEnumAttribute("53")> _
    DF
End Enum

''' <summary>
''' The only member has no XmlEnum, so the XML text must be exactly the word Cancelamento; any other
''' text fails on read.
''' </summary>
<System.SerializableAttribute()> _
Public Enum TEventoInfEventoDetEventoDescEvento
    Cancelamento
End Enum

<System.SerializableAttribute()> _
Public Enum TEventoInfEventoDetEventoVersao
    ''' <summary>
    ''' Identifiers cannot contain a dot, so XmlEnum carries the "1.00" text while the member is
    ''' named Item100.
    ''' </summary>
    <System.Xml.Serialization.XmlEnumAttribute("1.00")> _
    Item100
End Enum

<System.SerializableAttribute()> _
Public Enum TEventoInfEventoTpEvento
    ''' <summary>
    ''' The only accepted tpEvento text is "110111"; a new member must be added here before XML with
    ''' any other value can be read or written.
    ''' </summary>
    <System.Xml.Serialization.XmlEnumAttribute("110111")> _
    Item110111
End Enum

''' <summary>
''' A separate type with the same single text as TEventoInfEventoDetEventoVersao, so values of one
''' are not assignable to the other without a conversion.
''' </summary>
<System.SerializableAttribute()> _
Public Enum TEventoInfEventoVerEvento
    <System.Xml.Serialization.XmlEnumAttribute("1.00")> _
    Item100
End Enum

''' <summary>
''' NFe is member 0, which makes it both the default of an unset TMod and the fallback that
''' TRetInutNFeInfInut.mod returns; the XML texts are "55" and "65", not 0 and 1.
''' </summary>
Public Enum TMod
    <System.Xml.Serialization.XmlEnumAttribute("55")> _
    NFe
    <System.Xml.Serialization.XmlEnumAttribute("65")> _
    NFCe
End Enum

''' <summary>
''' Here the underlying values happen to equal the texts (Item1 is 1 and "1") only because of
''' declaration order.
''' </summary>
Public Enum TRetConsCadInfConsInfCadCSit
    <System.Xml.Serialization.XmlEnumAttribute("0")> _
    Item0
    <System.Xml.Serialization.XmlEnumAttribute("1")> _
    Item1
End Enum

''' <summary>
''' Declaration order makes each underlying value equal its text digit (Item3 is 3 and "3");
''' inserting a member in the middle would break that match for code that casts numbers.
''' </summary>
Public Enum TRetConsCadInfConsInfCadIndCredCTe
    <System.Xml.Serialization.XmlEnumAttribute("0")> _
    Item0
    <System.Xml.Serialization.XmlEnumAttribute("1")> _
    Item1
    <System.Xml.Serialization.XmlEnumAttribute("2")> _
    Item2
    <System.Xml.Serialization.XmlEnumAttribute("3")> _
    Item3
    <System.Xml.Serialization.XmlEnumAttribute("4")> _
    Item4
End Enum

''' <summary>
''' Same five texts and order as TRetConsCadInfConsInfCadIndCredCTe, so a numeric cast between the
''' two keeps the meaning of each value.
''' </summary>
Public Enum TRetConsCadInfConsInfCadIndCredNFe
    <System.Xml.Serialization.XmlEnumAttribute("0")> _
    Item0
    <System.Xml.Serialization.XmlEnumAttribute("1")> _
    Item1
    <System.Xml.Serialization.XmlEnumAttribute("2")> _
    Item2
    <System.Xml.Serialization.XmlEnumAttribute("3")> _
    Item3
    <System.Xml.Serialization.XmlEnumAttribute("4")> _
    Item4
End Enum

Public Enum TVerConsSitNFe
    ''' <summary>
    ''' A single accepted version text; any other version string in the XML fails on read.
    ''' </summary>
    <System.Xml.Serialization.XmlEnumAttribute("3.00")> _
    Item300
End Enum

''' <summary>
''' Siglas das UF; EX para operações com o exterior.
''' </summary>
Public Enum TUf
    ''' <summary>
    ''' Every member name equals its XML text, so ToString gives the same text XmlSerializer writes.
    ''' </summary>
    <System.Xml.Serialization.XmlEnumAttribute("AC")> _
    AC
    <System.Xml.Serialization.XmlEnumAttribute("AL")> _
    AL
    <System.Xml.Serialization.XmlEnumAttribute("AM")> _
    AM
    <System.Xml.Serialization.XmlEnumAttribute("AP")> _
    AP
    <System.Xml.Serialization.XmlEnumAttribute("BA")> _
    BA
    <System.Xml.Serialization.XmlEnumAttribute("CE")> _
    CE
    <System.Xml.Serialization.XmlEnumAttribute("DF")> _
    DF
    <System.Xml.Serialization.XmlEnumAttribute("ES")> _
    ES
    <System.Xml.Serialization.XmlEnumAttribute("GO")> _
    GO
    <System.Xml.Serialization.XmlEnumAttribute("MA")> _
    MA
    <System.Xml.Serialization.XmlEnumAttribute("MG")> _
    MG
    <System.Xml.Serialization.XmlEnumAttribute("MS")> _
    MS
    <System.Xml.Serialization.XmlEnumAttribute("MT")> _
    MT
    <System.Xml.Serialization.XmlEnumAttribute("PA")> _
    PA
    <System.Xml.Serialization.XmlEnumAttribute("PB")> _
    PB
    <System.Xml.Serialization.XmlEnumAttribute("PE")> _
    PE
    <System.Xml.Serialization.XmlEnumAttribute("PI")> _
    PI
    <System.Xml.Serialization.XmlEnumAttribute("PR")> _
    PR
    <System.Xml.Serialization.XmlEnumAttribute("RJ")> _
    RJ
    <System.Xml.Serialization.XmlEnumAttribute("RN")> _
    RN
    <System.Xml.Serialization.XmlEnumAttribute("RO")> _
    RO
    <System.Xml.Serialization.XmlEnumAttribute("RR")> _
    RR
    <System.Xml.Serialization.XmlEnumAttribute("RS")> _
    RS
    <System.Xml.Serialization.XmlEnumAttribute("SC")> _
    SC
    <System.Xml.Serialization.XmlEnumAttribute("SE")> _
    SE
    <System.Xml.Serialization.XmlEnumAttribute("SP")> _
    SP
    <System.Xml.Serialization.XmlEnumAttribute("TO")> _
    [TO]
    ''' <summary>
    ''' EX comes after the 27 two-letter codes, so its underlying value is 27; TUf values do not
    ''' line up with TCodUfIBGE (AC is 0 here but 1 there), so convert between them by name, not by
    ''' number.
    ''' </summary>
    <System.Xml.Serialization.XmlEnumAttribute("EX")> _
    EX
End Enum

''' <summary>
''' Siglas das UF aceitas na consulta de cadastro; SU para a SUFRAMA.
''' </summary>
Public Enum TUfCons
    <System.Xml.Serialization.XmlEnumAttribute("AC")> _
    AC
    <System.Xml.Serialization.XmlEnumAttribute("AL")> _
    AL
    <System.Xml.Serialization.XmlEnumAttribute("AM")> _
    AM
    <System.Xml.Serialization.XmlEnumAttribute("AP")> _
    AP
    <System.Xml.Serialization.XmlEnumAttribute("BA")> _
    BA
    <System.Xml.Serialization.XmlEnumAttribute("CE")> _
    CE
    <System.Xml.Serialization.XmlEnumAttribute("DF")> _
    DF
    <System.Xml.Serialization.XmlEnumAttribute("ES")> _
    ES
    <System.Xml.Serialization.XmlEnumAttribute("GO")> _
    GO
    <System.Xml.Serialization.XmlEnumAttribute("MA")> _
    MA
    <System.Xml.Serialization.XmlEnumAttribute("MG")> _
    MG
    <System.Xml.Serialization.XmlEnumAttribute("MS")> _
    MS
    <System.Xml.Serialization.XmlEnumAttribute("MT")> _
    MT
    <System.Xml.Serialization.XmlEnumAttribute("PA")> _
    PA
    <System.Xml.Serialization.XmlEnumAttribute("PB")> _
    PB
    <System.Xml.Serialization.XmlEnumAttribute("PE")> _
    PE
    <System.Xml.Serialization.XmlEnumAttribute("PI")> _
    PI
    <System.Xml.Serialization.XmlEnumAttribute("PR")> _
    PR
    <System.Xml.Serialization.XmlEnumAttribute("RJ")> _
    RJ
    <System.Xml.Serialization.XmlEnumAttribute("RN")> _
    RN
    <System.Xml.Serialization.XmlEnumAttribute("RO")> _
    RO
    <System.Xml.Serialization.XmlEnumAttribute("RR")> _
    RR
    <System.Xml.Serialization.XmlEnumAttribute("RS")> _
    RS
    <System.Xml.Serialization.XmlEnumAttribute("SC")> _
    SC
    <System.Xml.Serialization.XmlEnumAttribute("SE")> _
    SE
    <System.Xml.Serialization.XmlEnumAttribute("SP")> _
    SP
    <System.Xml.Serialization.XmlEnumAttribute("TO")> _
    [TO]
    ''' <summary>
    ''' SU takes the place of EX, so TUf.EX has no TUfCons counterpart and SU has none in TUf; a
    ''' name-based conversion between the two enums fails for these members.
    ''' </summary>
    <System.Xml.Serialization.XmlEnumAttribute("SU")> _
    SU
End Enum

''' <summary>
''' Algoritmos de transformação aceitos na assinatura.
''' </summary>
Public Enum TTransformURI
    ''' <summary>
    ''' Each member maps to the full URI text in its XmlEnum, and the member names are those URIs
    ''' with punctuation removed; compare enum values, not strings built from the names.
    ''' </summary>
    <System.Xml.Serialization.XmlEnumAttribute("http://www.w3.org/2000/09/xmldsig#enveloped-signature")> _
    httpwwww3org200009xmldsigenvelopedsignature
    <System.Xml.Serialization.XmlEnumAttribute("http://www.w3.org/TR/2001/REC-xml-c14n-20010315")> _
    httpwwww3orgTR2001RECxmlc14n20010315
End Enum

''' <summary>
''' Reply to a batch of events, read from a retEnvEvento root in the NF-e namespace. Each event's
''' result is one retEvento element.
''' </summary>
<System.SerializableAttribute(), _
 System.Xml.Serialization.XmlRootAttribute("retEnvEvento", Namespace:="http://www.portalfiscal.inf.br/nfe")> _
Public Class TRetEnvEvento
    Public Property idLote() As String
    ''' <summary>
    ''' Value-type enum, so it is always written and defaults to Producao when the element is
    ''' missing.
    ''' </summary>
    Public Property tpAmb() As TAmb
    Public Property verAplic() As String
    Public Property cOrgao() As TCOrgaoIBGE
    Public Property cStat() As String
    Public Property xMotivo() As String
    ''' <summary>
    ''' XmlElement makes each item a repeated retEvento element directly under the root, with no
    ''' wrapper; a freshly constructed instance has this list as Nothing.
    ''' </summary>
    <System.Xml.Serialization.XmlElementAttribute("retEvento")> _
    Public Property retEvento() As List(Of TRetEvento)
    ''' <summary>
    ''' Here versao is an attribute of the retEnvEvento element, unlike the element-form versao in
    ''' TEnvEvento and TRetEvento.
    ''' </summary>
    <System.Xml.Serialization.XmlAttributeAttribute()> _
    Public Property versao() As String
End Class
