' Defines the object model for the XML replies whose roots are retEnviNFe, retConsStatServ,
' retConsReciNFe, retCancNFe, retConsCad, retConsSitNFe and retInutNFe, each bound through XmlRoot
' to one shared namespace, plus XML-DSig signature classes and the event classes that a status
' reply nests. The classes hold no logic beyond field-backed properties and a few guards, so
' XmlSerializer drives the flow. It builds each object through its parameterless constructor, then
' fills properties from child elements, recursing into nested classes and lists. Several setters
' ignore Nothing, and optional dates are held as Nullable values with a companion Specified flag.
' Some constructors pre-create child objects or lists so callers can read or add to them without a
' null check.
Imports System.Xml
Imports System.Xml.Serialization

''' <summary>
''' Root of the batch-submission reply. XmlRoot applies only when this class is the document being
''' read or written, and it fixes both the element name and the namespace that XmlSerializer
''' expects. No constructor is declared, so every field starts as Nothing or as the default value of
''' its enum type until the serializer or a caller sets it.
''' </summary>
<System.Serializable(),
System.Xml.Serialization.XmlRootAttribute("retEnviNFe", Namespace:="http://www.portalfiscal.inf.br/nfe")>
Public Class TRetEnviNFe

    Private _tpAmb As TAmb
    Private _verAplic As String
    Private _cStat As String
    Private _xMotivo As String
    Private _cUF As TCodUfIBGE
    Private _dhRecbto As String
    ''' <summary>
    ''' Typed as Object so the serializer can place whichever group it finds. The XmlElement mapping
    ''' on Item makes an infRec element land here as a TRetEnviNFeInfRec instance.
    ''' </summary>
    Private _item As Object
    Private _versao As String
    ''' <summary>
    ''' Stays Nothing unless the reply carries a protNFe element. Code that reads it must check for
    ''' Nothing before reaching into infProt.
    ''' </summary>
    Private _protNFe As TProtNFe

    ''' <comentario>Grupo de informações do Protocolo de Recebimento de uma NF-e</comentario>
    Public Property protNFe() As TProtNFe
        Get
            Return Me._protNFe
        End Get
        Set(value As TProtNFe)
            ' Unlike the guarded setters further down, this one stores Nothing as given, so
            ' assigning Nothing clears a protocol that was set earlier.
            Me._protNFe = value
        End Set
    End Property

    ''' <comentario>tpAmb – Identificação do Ambiente:</comentario>
    Public Property tpAmb() As TAmb
        Get
            Return Me._tpAmb
        End Get
        Set(value As TAmb)
            Me._tpAmb = value
        End Set
    End Property

    ''' <comentario>verAplic – Versão da Aplicação que processou o lote</comentario>
    Public Property verAplic() As String
        Get
            Return Me._verAplic
        End Get
        Set(value As String)
            Me._verAplic = value
        End Set
    End Property

    ''' <comentario>cStat – Código do status da resposta</comentario>
    Public Property cStat() As String
        Get
            Return Me._cStat
        End Get
        Set(value As String)
            Me._cStat = value
        End Set
    End Property

    ''' <comentario>xMotivo – Descrição literal do status da resposta</comentario>
    Public Property xMotivo() As String
        Get
            Return Me._xMotivo
        End Get
        Set(value As String)
            Me._xMotivo = value
        End Set
    End Property

    ''' <comentario>cUF - Código da UF que atendeu à solicitação</comentario>
    Public Property cUF() As TCodUfIBGE
        Get
            Return Me._cUF
        End Get
        Set(value As TCodUfIBGE)
            Me._cUF = value
        End Set
    End Property

    ''' <comentario>dhRecbto - Data e hora do recebimento da NF-e.</comentario>
    Public Property dhRecbto() As String
        Get
            Return Me._dhRecbto
        End Get
        Set(value As String)
            Me._dhRecbto = value
        End Set
    End Property

    ''' <summary>
    ''' Maps the infRec element to TRetEnviNFeInfRec. When reading, an infRec child becomes that
    ''' type and is stored in Item. When writing, an Item holding that type is emitted as infRec.
    ''' </summary>
    <XmlElement("infRec", GetType(TRetEnviNFeInfRec))>
    Public Property Item() As Object
        Get
            Return Me._item
        End Get
        Set(value As Object)
            ' Accepts any object, but TRetEnviNFeInfRec is the one type declared for Item. Callers
            ' should cast the value back to that type after checking that it is not Nothing.
            Me._item = value
        End Set
    End Property

    ''' <comentario>Versão – leiaute do Layout</comentario>
    Public Property versao() As String
        Get
            Return Me._versao
        End Get
        Set(value As String)
            Me._versao = value
        End Set
    End Property
End Class

''' <summary>
''' Receipt group kept inside TRetEnviNFe.Item. Both values are held as raw text, so turning tMed
''' into a number is left to the caller.
''' </summary>
<System.Serializable()> _
Public Class TRetEnviNFeInfRec
    Private _nRec As String
    ''' <summary>
    ''' A string keeps the element text exactly as received, including any leading zeros or an empty
    ''' value, with no parsing at deserialization time.
    ''' </summary>
    Private _tMed As String

    ''' <comentario>nRec - Número do Recibo do Lote Enviado</comentario>
    Public Property nRec() As String
        Get
            Return Me._nRec
        End Get
        Set(value As String)
            Me._nRec = value
        End Set
    End Property

    ''' <comentario>tMed - Tempo médio de resposta do serviço (em segundos) dos últimos 5 minutos.</comentario>
    Public Property tMed() As String
        Get
            Return Me._tMed
        End Get
        Set(value As String)
            Me._tMed = value
        End Set
    End Property
End Class

''' <comentario>Grupo de informações do Protocolo de Recebimento de uma NF-e</comentario>
<System.Serializable(),
XmlRoot("protNFe", Namespace:="http://www.portalfiscal.inf.br/nfe")>
Public Class TProtNFe

    ' infProt - Informações do Protocolo de Recebimento de uma NF-e
    Private _infProt As TProtNFeInfProt

    ' Versão – Leiaute do Layout
    Private _versao As String

    ''' <comentario>infProt - Informações do Protocolo de Recebimento de uma NF-e</comentario>
    Public Property infProt() As TProtNFeInfProt
        Get
            Return Me._infProt
        End Get
        Set(value As TProtNFeInfProt)
            ' Assigning Nothing returns early and leaves the previous infProt in place. Once set,
            ' the group cannot be cleared through this property. An absent infProt element never
            ' calls the setter, so the field stays Nothing in that case.
            If value Is Nothing Then
                Exit Property
            End If
            ' The net effect of these two lines is that _infProt ends up referencing the caller's
            ' own object. The instance built first is replaced at once, so changes the caller
            ' later makes through its reference are visible here.
            Me._infProt = New TProtNFeInfProt()
            Me._infProt = value
        End Set
    End Property

    ''' <summary>
    ''' Plain pass-through with no guard: Nothing is stored and returned as given.
    ''' </summary>
    Public Property versao() As String
        Get
            Return Me._versao
        End Get
        Set(value As String)
            Me._versao = value
        End Set
    End Property
End Class

''' <comentario>Informações do Protocolo de Recebimento de uma NF-e</comentario>
<System.Serializable()> _
Public Class TProtNFeInfProt

    ''' <summary>
    ''' Protocol details returned for a single NF-e. No constructor is declared, so every field
    ''' starts empty and is filled only from elements present in the reply.
    ''' </summary>
    Private _tpAmb As TAmb
    Private _verAplic As String
    Private _chNFe As String
    Private _dhRecbto As String
    Private _nProt As String
    ''' <summary>
    ''' Byte arrays are written and read by XmlSerializer as base64 text, so this field holds the
    ''' decoded bytes rather than the characters seen in the XML.
    ''' </summary>
    Private _digVal As Byte()
    Private _cStat As String
    Private _xMotivo As String
    ''' <summary>
    ''' Read as a child element like the other properties, because no XmlAttribute mapping is
    ''' declared on Id.
    ''' </summary>
    Private _id As String

    Public Property tpAmb() As TAmb
        Get
            Return Me._tpAmb
        End Get
        Set(value As TAmb)
            Me._tpAmb = value
        End Set
    End Property

    ''' <comentario>verAplic – Versão da Aplicação que processou o lote</comentario>
    ''' <tamanho>1-20</tamanho>
    Public Property verAplic() As String
        Get
            Return Me._verAplic
        End Get
        Set(value As String)
            Me._verAplic = value
        End Set
    End Property

    ''' <comentario>chNFe - Chave da NF-e</comentario>
    ''' <tamanho>44-44</tamanho>
    Public Property chNFe() As String
        Get
            Return Me._chNFe
        End Get
        Set(value As String)
            ' The 44-character size in the doc comment is not enforced: any string, including
            ' Nothing or a shorter value, is stored unchanged.
            Me._chNFe = value
        End Set
    End Property

    ''' <comentario>dhRecbto - Data e hora do recebimento</comentario>
    Public Property dhRecbto() As String
        Get
            Return Me._dhRecbto
        End Get
        Set(value As String)
            Me._dhRecbto = value
        End Set
    End Property

    ''' <comentario>nProt - Número do Protocolo de status da NF-e. 1 posição (Ano) + 9 posições sequencial no ano</comentario>
    ''' <tamanho>15-15</tamanho>
    Public Property nProt() As String
        Get
            Return Me._nProt
        End Get
        Set(value As String)
            ' As with chNFe, the documented 15-character size is not checked here, and the value
            ' is stored as text.
            Me._nProt = value
        End Set
    End Property

    ''' <comentario>Digest Value da NF-e processada. Informação utilizada para assinar a respota.</comentario>
    Public Property digVal() As Byte()
        Get
            ' Returns the stored array itself, so editing its elements through the returned
            ' reference changes what this object holds.
            Return Me._digVal
        End Get
        Set(value As Byte())
            Me._digVal = value
        End Set
    End Property

    ''' <comentario>cStat – Código do status da resposta</comentario>
    ''' <tamanho>3-3</tamanho>
    Public Property cStat() As String
        Get
            Return Me._cStat
        End Get
        Set(value As String)
            ' The status code is kept as a string, so comparisons against codes must be string
            ' comparisons.
            Me._cStat = value
        End Set
    End Property

    ''' <comentario>xMotivo – Descrição literal do status da resposta</comentario>
    ''' <tamanho>1-255</tamanho>
    Public Property xMotivo() As String
        Get
            Return Me._xMotivo
        End Get
        Set(value As String)
            Me._xMotivo = value
        End Set
    End Property

    ''' <comentario>Id</comentario>
    ''' <tamanho>36-36</tamanho>
    Public Property Id() As String
        Get
            Return Me._id
        End Get
        Set(value As String)
            ' The 36-character size noted above is documentation only; the setter accepts any
            ' value.
            Me._id = value
        End Set
    End Property
End Class

''' <summary>
''' Certificate holder for KeyInfo. The certificate travels as base64 text in the XML and is exposed
''' here as decoded bytes.
''' </summary>
<System.Serializable()> _
Public Class X509DataType

    Private _x509Certificate As Byte()

    Public Property X509Certificate() As Byte()
        Get
            Return Me._x509Certificate
        End Get
        Set(value As Byte())
            ' Stores the caller's array reference directly, with no copy.
            Me._x509Certificate = value
        End Set
    End Property
End Class

''' <summary>
''' KeyInfo group of a signature. It links the certificate data to an optional Id.
''' </summary>
<System.Serializable()> _
Public Class KeyInfoType

    Private _x509Data As X509DataType
    Private _id As String


    Public Property X509Data() As X509DataType
        Get
            Return Me._x509Data
        End Get
        Set(value As X509DataType)
            ' The temporary instance is replaced on the next line, so the field takes exactly the
            ' value passed in. Unlike SignatureType.KeyInfo, this setter has no Nothing check, so
            ' assigning Nothing clears X509Data.
            Me._x509Data = New X509DataType()
            Me._x509Data = value
        End Set
    End Property


    Public Property Id() As String
        Get
            Return Me._id
        End Get
        Set(value As String)
            Me._id = value
        End Set
    End Property
End Class


''' <summary>
''' Signature value with an optional Id.
''' </summary>
<System.Serializable()> _
Public Class SignatureValueType
    Private _id As String
    Private _value As Byte()

    Public Property Id() As String
        Get
            Return Me._id
        End Get
        Set(value As String)
            Me._id = value
        End Set
    End Property

    ''' <summary>
    ''' XmlText puts Value into the element's own text rather than into a child element. The
    ''' base64Binary data type makes XmlSerializer encode the bytes as base64 when writing and
    ''' decode them when reading.
    ''' </summary>
    <XmlText(DataType:="base64Binary")> _
    Public Property Value() As Byte()
        Get
            Return Me._value
        End Get
        Set(value As Byte())
            Me._value = value
        End Set
    End Property
End Class

''' <summary>
''' One transform step of a signature reference: an algorithm identifier plus zero or more XPath
''' expressions.
''' </summary>
<System.Serializable()> _
Public Class TransformType

    Private _xPath As List(Of String)
    Private _algorithm As TTransformURI


    ''' <summary>
    ''' Pre-creates the XPath list, so a new transform can take expressions through Add without a
    ''' null check.
    ''' </summary>
    Public Sub New()
        _xPath = New List(Of String)()
    End Sub


    Public Property XPath() As List(Of String)
        Get
            Return Me._xPath
        End Get
        Set(value As List(Of String))
            ' Replaces the list reference outright. Assigning Nothing makes XPath return Nothing,
            ' and later Add calls would then fail.
            Me._xPath = value
        End Set
    End Property


    ''' <summary>
    ''' The algorithm comes from the TTransformURI type and is stored exactly as assigned.
    ''' </summary>
    Public Property Algorithm() As TTransformURI
        Get
            Return Me._algorithm
        End Get
        Set(value As TTransformURI)
            Me._algorithm = value
        End Set
    End Property
End Class

''' <summary>
''' Reference group of a signature. It pairs the transforms and digest method with the digest bytes
''' and the URI of the signed content. No constructor is declared, so Transforms and DigestMethod
''' start as Nothing.
''' </summary>
<System.Serializable()> _
Public Class ReferenceType
    Private _transforms As List(Of TransformType)
    Private _digestMethod As ReferenceTypeDigestMethod
    Private _digestValue As Byte()
    Private _id As String
    Private _uRI As String
    Private _type As String

    ''' <summary>
    ''' Writes Transforms as a wrapper element holding one Transform element per list item.
    ''' IsNullable False means a Nothing item is not written with an xsi:nil marker.
    ''' </summary>
    <XmlArrayItem("Transform", IsNullable:=False)> _
    Public Property Transforms() As List(Of TransformType)
        Get
            Return Me._transforms
        End Get
        Set(value As List(Of TransformType))
            ' The list built first is discarded at once, so Transforms ends up referencing the
            ' caller's list, or Nothing if Nothing was passed.
            Me._transforms = New List(Of TransformType)()
            Me._transforms = value
        End Set
    End Property


    Public Property DigestMethod() As ReferenceTypeDigestMethod
        Get
            Return Me._digestMethod
        End Get
        Set(value As ReferenceTypeDigestMethod)
            ' Same pattern as Transforms: the field ends up holding the passed object. Assigning
            ' Nothing removes the digest method entirely instead of falling back to the default
            ' algorithm.
            Me._digestMethod = New ReferenceTypeDigestMethod()
            Me._digestMethod = value
        End Set
    End Property


    ''' <summary>
    ''' Digest bytes, which XmlSerializer converts to and from base64 text.
    ''' </summary>
    Public Property DigestValue() As Byte()
        Get
            Return Me._digestValue
        End Get
        Set(value As Byte())
            Me._digestValue = value
        End Set
    End Property


    Public Property Id() As String
        Get
            Return Me._id
        End Get
        Set(value As String)
            Me._id = value
        End Set
    End Property


    ''' <summary>
    ''' The reference target is stored as given; nothing here checks that it matches an Id elsewhere
    ''' in the document.
    ''' </summary>
    Public Property URI() As String
        Get
            Return Me._uRI
        End Get
        Set(value As String)
            Me._uRI = value
        End Set
    End Property


    Public Property Type() As String
        Get
            Return Me._type
        End Get
        Set(value As String)
            Me._type = value
        End Set
    End Property
End Class

''' <summary>
''' Digest method whose field initializer presets the XML-DSig SHA-1 digest identifier, so a new
''' instance already names an algorithm.
''' </summary>
<System.Serializable()> _
Public Class ReferenceTypeDigestMethod
    ''' <summary>
    ''' Runs on every construction, including construction by XmlSerializer. When an incoming
    ''' document carries its own Algorithm element, the setter then overwrites this preset.
    ''' </summary>
    Private _algorithm As String = "http://www.w3.org/2000/09/xmldsig#sha1"

    Public Property Algorithm() As String
        Get
            Return Me._algorithm
        End Get
        Set(value As String)
            Me._algorithm = value
        End Set
    End Property
End Class

''' <summary>
''' SignedInfo group: canonicalization method, signature method and a single reference.
''' </summary>
<System.Serializable()> _
Public Class SignedInfoType
    Private _canonicalizationMethod As SignedInfoTypeCanonicalizationMethod
    Private _signatureMethod As SignedInfoTypeSignatureMethod
    Private _reference As ReferenceType
    Private _id As String


    ''' <summary>
    ''' Pre-creates the three children. A new SignedInfo therefore already carries the preset
    ''' canonicalization and signature algorithms and an empty reference, and callers can set fields
    ''' on Reference right away.
    ''' </summary>
    Public Sub New()
        _reference = New ReferenceType()
        _signatureMethod = New SignedInfoTypeSignatureMethod()
        _canonicalizationMethod = New SignedInfoTypeCanonicalizationMethod()
    End Sub


    Public Property CanonicalizationMethod() As SignedInfoTypeCanonicalizationMethod
        Get
            Return Me._canonicalizationMethod
        End Get
        Set(value As SignedInfoTypeCanonicalizationMethod)
            ' No Nothing check, so a caller can remove the preset canonicalization method by
            ' assigning Nothing.
            Me._canonicalizationMethod = value
        End Set
    End Property


    Public Property SignatureMethod() As SignedInfoTypeSignatureMethod
        Get
            Return Me._signatureMethod
        End Get
        Set(value As SignedInfoTypeSignatureMethod)
            Me._signatureMethod = value
        End Set
    End Property


    Public Property Reference() As ReferenceType
        Get
            Return Me._reference
        End Get
        Set(value As ReferenceType)
            ' Replaces the reference created by the constructor, together with any values already
            ' set on it.
            Me._reference = value
        End Set
    End Property


    Public Property Id() As String
        Get
            Return Me._id
        End Get
        Set(value As String)
            Me._id = value
        End Set
    End Property
End Class

''' <summary>
''' Canonicalization method whose field initializer presets the identifier of W3C Canonical XML 1.0.
''' </summary>
<System.Serializable()> _
Public Class SignedInfoTypeCanonicalizationMethod
    Private _algorithm As String = "http://www.w3.org/TR/2001/REC-xml-c14n-20010315"

    Public Property Algorithm() As String
        Get
            Return Me._algorithm
        End Get
        Set(value As String)
            Me._algorithm = value
        End Set
    End Property
End Class

''' <summary>
''' Signature method whose field initializer presets the XML-DSig RSA-SHA1 identifier.
''' </summary>
<System.Serializable()> _
Public Class SignedInfoTypeSignatureMethod
    Private _algorithm As String = "http://www.w3.org/2000/09/xmldsig#rsa-sha1"

    Public Property Algorithm() As String
        Get
            Return Me._algorithm
        End Get
        Set(value As String)
            Me._algorithm = value
        End Set
    End Property
End Class

''' <summary>
''' Top-level signature group. No constructor is declared, so SignedInfo, SignatureValue and KeyInfo
''' stay Nothing until set.
''' </summary>
<System.Serializable()> _
Public Class SignatureType
    Private _signedInfo As SignedInfoType
    Private _signatureValue As SignatureValueType
    Private _keyInfo As KeyInfoType
    Private _id As String


    Public Property SignedInfo() As SignedInfoType
        Get
            Return Me._signedInfo
        End Get
        Set(value As SignedInfoType)
            ' Assigning Nothing leaves the current SignedInfo untouched. This setter can fill the
            ' group but cannot clear it.
            If value Is Nothing Then
                Exit Property
            End If

            ' The new instance is replaced on the next line, so SignedInfo references the caller's
            ' object itself and does not get a copy.
            Me._signedInfo = New SignedInfoType()
            Me._signedInfo = value
        End Set
    End Property


    Public Property SignatureValue() As SignatureValueType
        Get
            Return Me._signatureValue
        End Get
        Set(value As SignatureValueType)
            ' Same guard as SignedInfo: Nothing is ignored and the earlier value is kept.
            If value Is Nothing Then
                Exit Property
            End If

            Me._signatureValue = New SignatureValueType()
            Me._signatureValue = value
        End Set
    End Property


    Public Property KeyInfo() As KeyInfoType
        Get
            Return Me._keyInfo
        End Get
        Set(value As KeyInfoType)
            ' Nothing is ignored here, unlike KeyInfoType.X509Data, whose setter accepts Nothing.
            If value Is Nothing Then
                Exit Property
            End If
            Me._keyInfo = New KeyInfoType()
            Me._keyInfo = value
        End Set
    End Property


    Public Property Id() As String
        Get
            Return Me._id
        End Get
        Set(value As String)
            Me._id = value
        End Set
    End Property
End Class

'===============================================================================================================================================

#Region " TEndereco "

''' <comentario>Endereço do contribuinte</comentario>
Public Class TEndereco

    ''' <summary>
    ''' Address fields are all strings, so postal codes and municipality codes keep their exact
    ''' text, including leading zeros.
    ''' </summary>
    Private _xLgr As String
    Private _nro As String
    Private _xCpl As String
    Private _xBairro As String
    Private _cMun As String

    Private _xMun As String
    Private _cEP As String

    Public Property xLgr() As String
        Get
            Return Me._xLgr
        End Get
        Set(value As String)
            Me._xLgr = value
        End Set
    End Property

    Public Property nro() As String
        Get
            Return Me._nro
        End Get
        Set(value As String)
            Me._nro = value
        End Set
    End Property

    Public Property xCpl() As String
        Get
            Return Me._xCpl
        End Get
        Set(value As String)
            Me._xCpl = value
        End Set
    End Property

    Public Property xBairro() As String
        Get
            Return Me._xBairro
        End Get
        Set(value As String)
            Me._xBairro = value
        End Set
    End Property

    Public Property cMun() As String
        Get
            Return Me._cMun
        End Get
        Set(value As String)
            Me._cMun = value
        End Set
    End Property

    Public Property xMun() As String
        Get
            Return Me._xMun
        End Get
        Set(value As String)
            Me._xMun = value
        End Set
    End Property

    ''' <summary>
    ''' The property is named CEP while its field is _cEP. The serializer uses the property name, so
    ''' the element is read and written as CEP.
    ''' </summary>
    Public Property CEP() As String
        Get
            Return Me._cEP
        End Get
        Set(value As String)
            Me._cEP = value
        End Set
    End Property

End Class

#End Region

''' <summary>
''' Root of the service-status reply. Only dhRetorno is optional through a Specified flag; the other
''' members are plain values.
''' </summary>
<System.Serializable()> _
<XmlRootAttribute("retConsStatServ", Namespace:="http://www.portalfiscal.inf.br/nfe")> _
Public Class TRetConsStatServ

    Private _tpAmb As TAmb
    Private _verAplic As String
    Private _cStat As String
    Private _xMotivo As String
    Private _cUF As TCodUfIBGE
    Private _dhRecbto As String
    Private _tMed As String
    ''' <summary>
    ''' Nullable, so the absence of the element can be told apart from a real date.
    ''' dhRetornoSpecified reports which case applies.
    ''' </summary>
    Private _dhRetorno As System.Nullable(Of DateTime)
    Private _xObs As String
    ' Versão – leiaute do Layout
    Private _versao As String

    Public Property tpAmb() As TAmb
        Get
            Return Me._tpAmb
        End Get
        Set(value As TAmb)
            Me._tpAmb = value
        End Set
    End Property

    Public Property verAplic() As String
        Get
            Return Me._verAplic
        End Get
        Set(value As String)
            Me._verAplic = value
        End Set
    End Property

    Public Property cStat() As String
        Get
            Return Me._cStat
        End Get
        Set(value As String)
            Me._cStat = value
        End Set
    End Property

    Public Property xMotivo() As String
        Get
            Return Me._xMotivo
        End Get
        Set(value As String)
            Me._xMotivo = value
        End Set
    End Property

    Public Property cUF() As TCodUfIBGE
        Get
            Return Me._cUF
        End Get
        Set(value As TCodUfIBGE)
            Me._cUF = value
        End Set
    End Property


    Public Property dhRecbto() As String
        Get
            Return Me._dhRecbto
        End Get
        Set(value As String)
            Me._dhRecbto = value
        End Set
    End Property

    Public Property tMed() As String
        Get
            Return Me._tMed
        End Get
        Set(value As String)
            Me._tMed = value
        End Set
    End Property

    ''' <summary>
    ''' When nothing was stored, the getter returns New Date, which is DateTime.MinValue. Callers
    ''' must check dhRetornoSpecified to tell that case from a real value.
    ''' </summary>
    Public Property dhRetorno() As Date
        Get
            If Me._dhRetorno.HasValue Then
                Return Me._dhRetorno.Value
            Else
                Return New Date
            End If
        End Get
        Set(value As Date)
            ' Any assigned date, DateTime.MinValue included, sets HasValue, so dhRetornoSpecified
            ' turns True and the element will be written.
            Me._dhRetorno = value
        End Set
    End Property

    ''' <summary>
    ''' XmlSerializer consults a public Boolean named after a member plus Specified before writing
    ''' that member, and sets it after reading the element. XmlIgnore keeps this flag itself out of
    ''' the XML.
    ''' </summary>
    <System.Xml.Serialization.XmlIgnoreAttribute()>
    Public Property dhRetornoSpecified() As Boolean
        Get
            Return _dhRetorno.HasValue
        End Get
        Set(value As Boolean)
            ' Only False has an effect: it empties the Nullable, so dhRetorno is not written and
            ' its getter returns DateTime.MinValue. Setting True does nothing; a date has to be
            ' assigned to mark the value present.
            If Not value Then
                Me._dhRetorno = Nothing
            End If
        End Set
    End Property

    Public Property xObs() As String
        Get
            Return Me._xObs
        End Get
        Set(value As String)
            Me._xObs = value
        End Set
    End Property

    ''' <comentario>Versão – leiaute da mensagem</comentario>
    Public Property versao() As String
        Get
            Return Me._versao
        End Get
        Set(value As String)
            Me._versao = value
        End Set
    End Property
End Class

''' <summary>
''' Root of the receipt-query reply. It holds status fields plus a list of protocols, one per NF-e
''' covered by the receipt.
''' </summary>
<System.Serializable()> _
<XmlRoot("retConsReciNFe", Namespace:="http://www.portalfiscal.inf.br/nfe")> _
Public Class TRetConsReciNFe

    Private _tpAmb As TAmb
    Private _verAplic As String
    Private _nRec As String
    Private _cStat As String
    Private _xMotivo As String
    Private _cUF As TCodUfIBGE
    Private _dhRecbto As String
    Private _cMsg As String
    Private _xMsg As String
    ''' <summary>
    ''' Starts as Nothing because the constructor does not create the list. Callers must check for
    ''' Nothing before looping over the protocols.
    ''' </summary>
    Private _protNFe As List(Of TProtNFe)
    Private _versao As String

    Public Property tpAmb() As TAmb
        Get
            Return Me._tpAmb
        End Get
        Set(value As TAmb)
            Me._tpAmb = value
        End Set
    End Property

    Public Property verAplic() As String
        Get
            Return Me._verAplic
        End Get
        Set(value As String)
            Me._verAplic = value
        End Set
    End Property

    Public Property nRec() As String
        Get
            Return Me._nRec
        End Get
        Set(value As String)
            Me._nRec = value
        End Set
    End Property

    Public Property cStat() As String
        Get
            Return Me._cStat
        End Get
        Set(value As String)
            Me._cStat = value
        End Set
    End Property

    Public Property xMotivo() As String
        Get
            Return Me._xMotivo
        End Get
        Set(value As String)
            Me._xMotivo = value
        End Set
    End Property

    Public Property cUF() As TCodUfIBGE
        Get
            Return Me._cUF
        End Get
        Set(value As TCodUfIBGE)
            Me._cUF = value
        End Set
    End Property

    Public Property dhRecbto() As String
        Get
            Return Me._dhRecbto
        End Get
        Set(value As String)
            Me._dhRecbto = value
        End Set
    End Property

    Public Property cMsg() As String
        Get
            Return Me._cMsg
        End Get
        Set(value As String)
            Me._cMsg = value
        End Set
    End Property

    Public Property xMsg() As String
        Get
            Return Me._xMsg
        End Get
        Set(value As String)
            Me._xMsg = value
        End Set
    End Property

    Public Property protNFe() As List(Of TProtNFe)
        Get
            Return Me._protNFe
        End Get
        Set(value As List(Of TProtNFe))
            ' Nothing is ignored and the current list is kept. A list that has been set can
            ' therefore not be cleared back to Nothing through this property.
            If value Is Nothing Then
                Exit Property
            End If
            ' The empty list made here is discarded at once, so the field references the caller's
            ' list, and later changes to that list are visible here.
            Me._protNFe = New List(Of TProtNFe)()
            Me._protNFe = value
        End Set
    End Property


    ''' <comentario>Versão – leiaute da mensagem</comentario>
    Public Property versao() As String
        Get
            Return Me._versao
        End Get
        Set(value As String)
            Me._versao = value
        End Set
    End Property

    ''' <summary>
    ''' Empty constructor: no child or list is pre-created, unlike TRetConsCad, whose constructor
    ''' builds infCons.
    ''' </summary>
    Sub New()

    End Sub
End Class

''' <summary>
''' Root of the cancellation reply. Its data sits in the infCanc group, which starts as Nothing.
''' </summary>
<System.Serializable()> _
<XmlRoot("retCancNFe", Namespace:="http://www.portalfiscal.inf.br/nfe")> _
Public Class TRetCancNFe

    Private _infCanc As TRetCancNFeInfCanc
    Private _versao As String


    Public Property infCanc() As TRetCancNFeInfCanc
        Get
            Return Me._infCanc
        End Get
        Set(value As TRetCancNFeInfCanc)
            ' Assigning Nothing keeps the earlier infCanc. An absent element leaves the field
            ' Nothing, because the setter is never called.
            If value Is Nothing Then
                Exit Property
            End If
            Me._infCanc = New TRetCancNFeInfCanc()
            Me._infCanc = value
        End Set
    End Property

    ''' <comentario>Versão – leiaute da mensagem</comentario>
    Public Property versao() As String
        Get
            Return Me._versao
        End Get
        Set(value As String)
            Me._versao = value
        End Set
    End Property
End Class

''' <comentario>Informações do Cancelamento (cancelamento homologado fora de prazo)</comentario>
Public Class TRetCancNFeInfCanc

    ''' <summary>
    ''' Cancellation details. No Serializable attribute is declared; XmlSerializer does not need one
    ''' and works from the public properties.
    ''' </summary>
    Private _tpAmb As TAmb
    Private _verAplic As String
    Private _cStat As String
    Private _xMotivo As String
    Private _cUF As TCodUfIBGE
    Private _chNFe As String
    ''' <summary>
    ''' Held as a Nullable date here, whereas the other replies keep dhRecbto as a string. Missing
    ''' values are reported through dhRecbtoSpecified.
    ''' </summary>
    Private _dhRecbto As System.Nullable(Of DateTime)
    Private _nProt As String
    Private _id As String


    Public Property tpAmb() As TAmb
        Get
            Return Me._tpAmb
        End Get
        Set(value As TAmb)
            Me._tpAmb = value
        End Set
    End Property


    Public Property verAplic() As String
        Get
            Return Me._verAplic
        End Get
        Set(value As String)
            Me._verAplic = value
        End Set
    End Property


    Public Property cStat() As String
        Get
            Return Me._cStat
        End Get
        Set(value As String)
            Me._cStat = value
        End Set
    End Property


    Public Property xMotivo() As String
        Get
            Return Me._xMotivo
        End Get
        Set(value As String)
            Me._xMotivo = value
        End Set
    End Property


    Public Property cUF() As TCodUfIBGE
        Get
            Return Me._cUF
        End Get
        Set(value As TCodUfIBGE)
            Me._cUF = value
        End Set
    End Property


    Public Property chNFe() As String
        Get
            Return Me._chNFe
        End Get
        Set(value As String)
            Me._chNFe = value
        End Set
    End Property


    Public Property dhRecbto() As Date
        Get
            ' Falls back to New Date, which is DateTime.MinValue, when no value was stored, so
            ' this getter never returns Nothing.
            If Me._dhRecbto.HasValue Then
                Return Me._dhRecbto.Value
            Else
                Return New Date
            End If
        End Get
        Set(value As Date)
            Me._dhRecbto = value
        End Set
    End Property

    ''' <summary>
    ''' Serializer presence flag for dhRecbto, kept out of the XML by XmlIgnore. It is True exactly
    ''' when a date has been assigned.
    ''' </summary>
    <System.Xml.Serialization.XmlIgnoreAttribute()>
    Public Property dhRecbtoSpecified() As Boolean
        Get
            Return _dhRecbto.HasValue
        End Get
        Set(value As Boolean)
            ' Passing False empties the Nullable; passing True leaves the state as it is.
            If Not value Then
                Me._dhRecbto = Nothing
            End If
        End Set
    End Property

    Public Property nProt() As String
        Get
            Return Me._nProt
        End Get
        Set(value As String)
            Me._nProt = value
        End Set
    End Property

    Public Property Id() As String
        Get
            Return Me._id
        End Get
        Set(value As String)
            Me._id = value
        End Set
    End Property
End Class

''' <summary>
''' Root of the registry-query reply, holding one infCons group.
''' </summary>
<System.Serializable()> _
<XmlRoot("retConsCad", Namespace:="http://www.portalfiscal.inf.br/nfe")> _
Public Class TRetConsCad

    Private _infCons As TRetConsCadInfCons
    Private _versao As String

    ''' <summary>
    ''' Pre-creates infCons, so reading infCons on a fresh instance returns an empty group rather
    ''' than Nothing.
    ''' </summary>
    Sub New()
        Me._infCons = New TRetConsCadInfCons()
    End Sub

    Public Property infCons() As TRetConsCadInfCons
        Get
            Return Me._infCons
        End Get
        Set(value As TRetConsCadInfCons)
            ' No Nothing check, so a caller can replace the pre-created group or clear it.
            Me._infCons = value
        End Set
    End Property

    ''' <comentario>Versão – leiaute da mensagem</comentario>
    Public Property versao() As String
        Get
            Return Me._versao
        End Get
        Set(value As String)
            Me._versao = value
        End Set
    End Property
End Class

''' <comentario>Grupo de informação do resultado do processamento da Consulta – CONSULTA CADASTRO RESPOSTA (Versão 2.00)</comentario>
''' <grupo>G03</grupo>
Public Class TRetConsCadInfCons

    ''' <summary>
    ''' Query result group. Its infCad list holds one entry per registration record returned.
    ''' </summary>
    Private _verAplic As String
    Private _cStat As String
    Private _xMotivo As String
    Private _uf As TUfCons
    Private _item As String
    Private _itemElementName As ItemChoiceType
    ''' <summary>
    ''' A plain DateTime, not a Nullable, so it has no Specified flag and is written even when
    ''' unset, with the value DateTime.MinValue.
    ''' </summary>
    Private _dhCons As DateTime
    Private _cUF As TCodUfIBGE
    Private _infCad As List(Of TRetConsCadInfConsInfCad)

    ''' <summary>
    ''' Pre-creates infCad, so callers can loop over it or add to it on a fresh instance without a
    ''' null check.
    ''' </summary>
    Sub New()
        Me._infCad = New List(Of TRetConsCadInfConsInfCad)()
    End Sub

    ''' <comentario>verAplic – Aplicação da Autorizada que processou a consulta.</comentario>
    Public Property verAplic() As String
        Get
            Return Me._verAplic
        End Get
        Set(value As String)
            Me._verAplic = value
        End Set
    End Property

    ''' <comentario>cStat – Código de status da resposta</comentario>
    Public Property cStat() As String
        Get
            Return Me._cStat
        End Get
        Set(value As String)
            Me._cStat = value
        End Set
    End Property

    ''' <comentario>xMotivo – Descrição literal do status da resposta.</comentario>
    Public Property xMotivo() As String
        Get
            Return Me._xMotivo
        End Get
        Set(value As String)
            Me._xMotivo = value
        End Set
    End Property

    Public Property UF() As TUfCons
        Get
            Return Me._uf
        End Get
        Set(value As TUfCons)
            Me._uf = value
        End Set
    End Property

    ''' <summary>
    ''' XmlChoiceIdentifier ties Item to ItemElementName: when writing, the serializer picks the
    ''' element name from the current ItemChoiceType value, and when reading, it records which
    ''' element it found.
    ''' </summary>
    <XmlChoiceIdentifier("ItemElementName")> _
    Public Property Item() As String
        Get
            Return Me._item
        End Get
        Set(value As String)
            Me._item = value
        End Set
    End Property

    ''' <summary>
    ''' XmlIgnore keeps the choice marker out of the XML; it exists only to steer how Item is named.
    ''' </summary>
    <XmlIgnore()> _
    Public Property ItemElementName() As ItemChoiceType
        Get
            Return Me._itemElementName
        End Get
        Set(value As ItemChoiceType)
            Me._itemElementName = value
        End Set
    End Property

    ''' <comentario>dhCons – Data e Hora da Consulta.</comentario>
    Public Property dhCons() As DateTime
        Get
            Return Me._dhCons
        End Get
        Set(value As DateTime)
            Me._dhCons = value
        End Set
    End Property

    ''' <comentario>cUF – Código da UF solicitada na consulta.</comentario>
    Public Property cUF() As TCodUfIBGE
        Get
            Return Me._cUF
        End Get
        Set(value As TCodUfIBGE)
            Me._cUF = value
        End Set
    End Property

    Public Property infCad() As List(Of TRetConsCadInfConsInfCad)
        Get
            Return Me._infCad
        End Get
        Set(value As List(Of TRetConsCadInfConsInfCad))
            ' Replaces the list reference with no Nothing check, so assigning Nothing makes later
            ' loops over infCad fail.
            Me._infCad = value
        End Set
    End Property
End Class

''' <comentario>infCad – Informações cadastrais do contribuinte solicitado na consulta.</comentario>
''' <grupo>G04</grupo>
Public Class TRetConsCadInfConsInfCad
    ''' <summary>
    ''' One registration record. The three optional dates use the Nullable and Specified pattern,
    ''' and the address is held in ender.
    ''' </summary>
    Private _ie As String
    Private _item As String
    Private _itemElementName As ItemChoiceType1
    Private _uf As TUf
    Private _cSit As TRetConsCadInfConsInfCadCSit
    Private _indCredNFe As TRetConsCadInfConsInfCadIndCredNFe
    Private _indCredCTe As TRetConsCadInfConsInfCadIndCredCTe

    Private _xNome As String
    Private _xFant As String

    Private _xRegApur As String
    Private _cNAE As String

    Private _dIniAtiv As System.Nullable(Of DateTime)
    Private _dUltSit As System.Nullable(Of DateTime)
    Private _dBaixa As System.Nullable(Of DateTime)

    Private _iEUnica As String
    Private _iEAtual As String

    Private _ender As TEndereco

    ''' <summary>
    ''' Pre-creates ender, so a record always starts with an empty address object.
    ''' </summary>
    Sub New()
        Me._ender = New TEndereco()
    End Sub

    ''' <comentario>IE – Inscrição no Cadastro de Contribuinte Estadual, pertencente ao contribuinte consultado.</comentario>
    Public Property IE() As String
        Get
            Return Me._ie
        End Get
        Set(value As String)
            Me._ie = value
        End Set
    End Property

    ''' <summary>
    ''' Same choice mechanism as TRetConsCadInfCons.Item, but driven by the separate ItemChoiceType1
    ''' enum, so the two choices are set independently.
    ''' </summary>
    <XmlChoiceIdentifier("ItemElementName")> _
    Public Property Item() As String
        Get
            Return Me._item
        End Get
        Set(value As String)
            Me._item = value
        End Set
    End Property

    <XmlIgnore()> _
    Public Property ItemElementName() As ItemChoiceType1
        Get
            Return Me._itemElementName
        End Get
        Set(value As ItemChoiceType1)
            Me._itemElementName = value
        End Set
    End Property

    ''' <comentario>UF – Sigla da Unidade da Federação da Autorizada. (Informação verificada na base de dados do equipamento onde a autorizada está inserida)</comentario>
    Public Property UF() As TUf
        Get
            Return Me._uf
        End Get
        Set(value As TUf)
            Me._uf = value
        End Set
    End Property

    ''' <comentario>cSit – Indicador da situação do contribuinte no cadastro</comentario>
    Public Property cSit() As TRetConsCadInfConsInfCadCSit
        Get
            Return Me._cSit
        End Get
        Set(value As TRetConsCadInfConsInfCadCSit)
            Me._cSit = value
        End Set
    End Property

    ''' <comentario>indCredNFe – Indicador de credenciamento do contribuinte para emissão NF-e</comentario>
    Public Property indCredNFe() As TRetConsCadInfConsInfCadIndCredNFe
        Get
            Return Me._indCredNFe
        End Get
        Set(value As TRetConsCadInfConsInfCadIndCredNFe)
            Me._indCredNFe = value
        End Set
    End Property

    ''' <comentario>indCredCTe – Indicador de credenciamento do contribuinte para emissão CT-e: ( Incluido na versão 2 de leiaute )</comentario>
    Public Property indCredCTe() As TRetConsCadInfConsInfCadIndCredCTe
        Get
            Return Me._indCredCTe
        End Get
        Set(value As TRetConsCadInfConsInfCadIndCredCTe)
            Me._indCredCTe = value
        End Set
    End Property

    ''' <comentario>xNome – Nome ou razão social do contribuinte</comentario>
    Public Property xNome() As String
        Get
            Return Me._xNome
        End Get
        Set(value As String)
            Me._xNome = value
        End Set
    End Property

    ''' <comentario>xFant – Nome fantasia do contribuinte</comentario>
    Public Property xFant() As String
        Get
            Return Me._xFant
        End Get
        Set(value As String)
            Me._xFant = value
        End Set
    End Property

    ''' <comentario>xRegApur – Regime de Apuração</comentario>
    Public Property xRegApur() As String
        Get
            Return Me._xRegApur
        End Get
        Set(value As String)
            Me._xRegApur = value
        End Set
    End Property

    ''' <comentario>CNAE – Código de classificação Nacional de Atividade Econômica do contribuinte.</comentario>
    Public Property CNAE() As String
        Get
            Return Me._cNAE
        End Get
        Set(value As String)
            Me._cNAE = value
        End Set
    End Property

    ''' <comentario>dIniAtiv – Data de ínicio de atividades</comentario>
    Public Property dIniAtiv() As Date
        Get
            ' Returns DateTime.MinValue through New Date when the date is absent;
            ' dIniAtivSpecified tells that case apart from a real date.
            If Me._dIniAtiv.HasValue Then
                Return Me._dIniAtiv.Value
            Else
                Return New Date
            End If
        End Get
        Set(value As Date)
            Me._dIniAtiv = value
        End Set
    End Property

    ''' <summary>
    ''' XmlSerializer checks this flag before writing dIniAtiv and sets it when the element is read;
    ''' XmlIgnore keeps the flag out of the XML.
    ''' </summary>
    <System.Xml.Serialization.XmlIgnoreAttribute()> _
    Public Property dIniAtivSpecified() As Boolean
        Get
            Return _dIniAtiv.HasValue
        End Get
        Set(value As Boolean)
            ' Only False clears the stored date; True is ignored.
            If Not value Then
                Me._dIniAtiv = Nothing
            End If
        End Set
    End Property

    ''' <comentario>dUltSit – Data da última situação cadastral - SUSPENSO / INAPTO.</comentario>
    Public Property dUltSit() As Date
        Get
            ' Same fallback as dIniAtiv: an absent date reads as DateTime.MinValue.
            If Me._dUltSit.HasValue Then
                Return Me._dUltSit.Value
            Else
                Return New Date
            End If
        End Get
        Set(value As Date)
            Me._dUltSit = value
        End Set
    End Property

    <System.Xml.Serialization.XmlIgnoreAttribute()> _
    Public Property dUltSitSpecified() As Boolean
        Get
            Return _dUltSit.HasValue
        End Get
        Set(value As Boolean)
            If Not value Then
                Me._dUltSit = Nothing
            End If
        End Set
    End Property

    ''' <comentario>dBaixa - Data de baixa</comentario>
    Public Property dBaixa() As Date
        Get
            ' Same fallback as the other optional dates: an absent date reads as
            ' DateTime.MinValue.
            If Me._dBaixa.HasValue Then
                Return Me._dBaixa.Value
            Else
                Return New Date
            End If
        End Get
        Set(value As Date)
            Me._dBaixa = value
        End Set
    End Property

    <System.Xml.Serialization.XmlIgnoreAttribute()> _
    Public Property dBaixaSpecified() As Boolean
        Get
            Return _dBaixa.HasValue
        End Get
        Set(value As Boolean)
            ' Clearing is the only effect of this setter; dBaixa must be assigned for the date to
            ' be written.
            If Not value Then
                Me._dBaixa = Nothing
            End If
        End Set
    End Property

    ''' <comentario>IEUnica - Inscrição única no Cadastro de Contribuinte Estadual, pertencente ao contribuinte consultado.</comentario>
    Public Property IEUnica() As String
        Get
            Return Me._iEUnica
        End Get
        Set(value As String)
            Me._iEUnica = value
        End Set
    End Property

    ''' <comentario>IEAtual - Inscrição no Cadastro de Contribuinte Estadual, pertencente ao contribuinte consultado.</comentario>
    Public Property IEAtual() As String
        Get
            Return Me._iEAtual
        End Get
        Set(value As String)
            Me._iEAtual = value
        End Set
    End Property

    Public Property ender() As TEndereco
        Get
            Return Me._ender
        End Get
        Set(value As TEndereco)
            ' No Nothing check, so a caller can drop the address object created by the
            ' constructor.
            Me._ender = value
        End Set
    End Property
End Class

''' <summary>
''' Root of the status-query reply for one NF-e. The protocol, the cancellation reply and the event
''' list all start as Nothing and are filled only when present.
''' </summary>
<System.Serializable()> _
<XmlRoot("retConsSitNFe", Namespace:="http://www.portalfiscal.inf.br/nfe")> _
Public Class TRetConsSitNFe

    Private _tpAmb As TAmb

    ' verAplic – Versão da Aplicação que processou o lote
    Private _verAplic As String
    Private _cStat As String
    Private _xMotivo As String
    Private _cUF As TCodUfIBGE
    Private _dhRecbto As String
    Private _chNFe As String
    Private _protNFe As TProtNFe
    Private _retCancNFe As TRetCancNFe
    ''' <summary>
    ''' List of processed events attached to the NF-e; it stays Nothing when the reply has none.
    ''' </summary>
    Private _procEventoNFe As List(Of TProcEvento)
    ''' <summary>
    ''' Typed as TVerConsSitNFe rather than String, unlike versao in the other replies.
    ''' </summary>
    Private _versao As TVerConsSitNFe

    ''' <comentario>tpAmb – Identificação do Ambiente:</comentario>
    Public Property tpAmb() As TAmb
        Get
            Return Me._tpAmb
        End Get
        Set(value As TAmb)
            Me._tpAmb = value
        End Set
    End Property

    Public Property verAplic() As String
        Get
            Return Me._verAplic
        End Get
        Set(value As String)
            Me._verAplic = value
        End Set
    End Property

    Public Property cStat() As String
        Get
            Return Me._cStat
        End Get
        Set(value As String)
            Me._cStat = value
        End Set
    End Property

    Public Property xMotivo() As String
        Get
            Return Me._xMotivo
        End Get
        Set(value As String)
            Me._xMotivo = value
        End Set
    End Property

    Public Property cUF() As TCodUfIBGE
        Get
            Return Me._cUF
        End Get
        Set(value As TCodUfIBGE)
            Me._cUF = value
        End Set
    End Property

    Public Property dhRecbto() As String
        Get
            Return Me._dhRecbto
        End Get
        Set(value As String)
            Me._dhRecbto = value
        End Set
    End Property

    Public Property chNFe() As String
        Get
            Return Me._chNFe
        End Get
        Set(value As String)
            Me._chNFe = value
        End Set
    End Property

    ''' <comentario>Grupo de informações do Protocolo de Recebimento de uma NF-e</comentario>
    Public Property protNFe() As TProtNFe
        Get
            Return Me._protNFe
        End Get
        Set(value As TProtNFe)
            ' Nothing is ignored, so once a protocol is attached it cannot be detached through
            ' this property.
            If value Is Nothing Then
                Exit Property
            End If

            Me._protNFe = New TProtNFe()
            Me._protNFe = value
        End Set
    End Property

    Public Property retCancNFe() As TRetCancNFe
        Get
            Return Me._retCancNFe
        End Get
        Set(value As TRetCancNFe)
            If value Is Nothing Then
                Exit Property
            End If
            ' The temporary instance is replaced at once; a non-Nothing value is stored by
            ' reference.
            Me._retCancNFe = New TRetCancNFe()
            Me._retCancNFe = value
        End Set
    End Property

    Public Property procEventoNFe() As List(Of TProcEvento)
        Get
            Return Me._procEventoNFe
        End Get
        Set(value As List(Of TProcEvento))
            ' Same guard as protNFe: assigning Nothing keeps the existing event list.
            If value Is Nothing Then
                Exit Property
            End If
            Me._procEventoNFe = New List(Of TProcEvento)()
            Me._procEventoNFe = value
        End Set
    End Property

    ''' <comentario>Versão – leiaute da mensagem</comentario>
    Public Property versao() As TVerConsSitNFe
        Get
            Return Me._versao
        End Get
        Set(value As TVerConsSitNFe)
            Me._versao = value
        End Set
    End Property
End Class

''' <summary>
''' Event envelope pairing infEvento with a version string. No constructor is declared, so infEvento
''' starts as Nothing.
''' </summary>
Public Class TEvento

    Private _infEvento As TEventoInfEvento
    Private _versao As String

    ''' <comentario>infEvento - Informações do Evento</comentario>
    Public Property infEvento() As TEventoInfEvento
        Get
            Return Me._infEvento
        End Get
        Set(value As TEventoInfEvento)
            ' Nothing is ignored, so a fresh TEvento keeps infEvento as Nothing until a real group
            ' is assigned.
            If value Is Nothing Then
                Exit Property
            End If
            Me._infEvento = New TEventoInfEvento()
            Me._infEvento = value
        End Set
    End Property

    ''' <comentario>versao – Versões do leiaute do evento</comentario>
    Public Property versao() As String
        Get
            Return Me._versao
        End Get
        Set(value As String)
            Me._versao = value
        End Set
    End Property
End Class


''' <summary>
''' Event details. Chave, dates, type and sequence are all kept as strings, so no format or range is
''' checked here.
''' </summary>
Public Class TEventoInfEvento

    Private _cOrgao As TCOrgaoIBGE
    Private _tpAmb As TAmb
    Private _chNFe As String
    Private _dhEvento As String
    Private _tpEvento As String
    ''' <summary>
    ''' A string with no check, so nothing here verifies that numbers of the same event type follow
    ''' in order; as the doc comment notes, the sender has to keep that order.
    ''' </summary>
    Private _nSeqEvento As String
    Private _verEvento As String
    Private _detEvento As TEventoInfEventoDetEvento
    Private _id As String

    ''' <summary>
    ''' Pre-creates detEvento, so its nested lists exist on a fresh instance.
    ''' </summary>
    Sub New()
        Me._detEvento = New TEventoInfEventoDetEvento()
    End Sub

    ''' <comentario>cOrgao – Código do órgão de recepção do Evento</comentario>
    Public Property cOrgao() As TCOrgaoIBGE
        Get
            Return Me._cOrgao
        End Get
        Set(value As TCOrgaoIBGE)
            Me._cOrgao = value
        End Set
    End Property

    ''' <comentario>tpAmb – Identificação do Ambiente</comentario>
    Public Property tpAmb() As TAmb
        Get
            Return Me._tpAmb
        End Get
        Set(value As TAmb)
            Me._tpAmb = value
        End Set
    End Property

    ''' <comentario>chNFe - Chave de Acesso da NF-e vinculada ao evento</comentario>
    Public Property chNFe() As String
        Get
            Return Me._chNFe
        End Get
        Set(value As String)
            Me._chNFe = value
        End Set
    End Property

    ''' <comentario>dhEvento - Data e Hora do Evento</comentario>
    Public Property dhEvento() As String
        Get
            Return Me._dhEvento
        End Get
        Set(value As String)
            Me._dhEvento = value
        End Set
    End Property

    ''' <comentario>tpEvento – Tipo do Evento</comentario>
    Public Property tpEvento() As String
        Get
            Return Me._tpEvento
        End Get
        Set(value As String)
            Me._tpEvento = value
        End Set
    End Property

    ''' <comentario>nSeqEvento – Sequencial do evento para o mesmo tipo de evento
    ''' CUIDADO: A aplicação do autor não controla a sequência do evento no mesmo tipo de evento, a responsabilidade manter essa sequencia corre do aplicativo transmissor.
    ''' </comentario>
    Public Property nSeqEvento() As String
        Get
            Return Me._nSeqEvento
        End Get
        Set(value As String)
            Me._nSeqEvento = value
        End Set
    End Property

    ''' <comentario>verEvento – Versão do evento</comentario>
    Public Property verEvento() As String
        Get
            Return Me._verEvento
        End Get
        Set(value As String)
            Me._verEvento = value
        End Set
    End Property

    ''' <comentario>detEvento - Detalhamento do Evento</comentario>
    Public Property detEvento() As TEventoInfEventoDetEvento
        Get
            Return Me._detEvento
        End Get
        Set(value As TEventoInfEventoDetEvento)
            ' Accepts Nothing, so a caller can remove the pre-created detail group.
            Me._detEvento = value
        End Set
    End Property

    Public Property Id() As String
        Get
            Return Me._id
        End Get
        Set(value As String)
            Me._id = value
        End Set
    End Property
End Class


''' <summary>
''' Event detail group. Besides its named members, it keeps any elements and attributes it does not
''' map.
''' </summary>
<Serializable()> _
Public Class TEventoInfEventoDetEvento

#Region "Private Fields"

    ''' <summary>
    ''' Collects child elements that no other property of this class matches, so event-specific
    ''' content is kept as raw XmlElement nodes.
    ''' </summary>
    Private _any As List(Of System.Xml.XmlElement)
    Private _anyAttr As List(Of System.Xml.XmlAttribute)
    Private descEventoField As TEventoInfEventoDetEventoDescEvento
    Private nProtField As String
    Private xJustField As String
    Private versaoField As TEventoInfEventoDetEventoVersao

#End Region

    ''' <summary>
    ''' Pre-creates both catch-all lists, so callers can add raw nodes or loop over them without a
    ''' null check.
    ''' </summary>
    Sub New()
        Me._anyAttr = New List(Of System.Xml.XmlAttribute)()
        Me._any = New List(Of System.Xml.XmlElement)()
    End Sub

#Region "Properties"

    ''' <summary>
    ''' XmlAnyElement sends every unmatched child element into this list when reading, and writes
    ''' the list's elements back out when writing.
    ''' </summary>
    <System.Xml.Serialization.XmlAnyElementAttribute()> _
    Public Property Any() As List(Of System.Xml.XmlElement)
        Get
            Return Me._any
        End Get
        Set(value As List(Of System.Xml.XmlElement))
            Me._any = value
        End Set
    End Property

    ''' <summary>
    ''' XmlAnyAttribute does the same for attributes that no property maps, including an incoming
    ''' version attribute, since versao is read as an element.
    ''' </summary>
    <System.Xml.Serialization.XmlAnyAttributeAttribute()> _
    Public Property AnyAttr() As List(Of System.Xml.XmlAttribute)
        Get
            Return Me._anyAttr
        End Get
        Set(value As List(Of System.Xml.XmlAttribute))
            Me._anyAttr = value
        End Set
    End Property

    Public Property descEvento() As TEventoInfEventoDetEventoDescEvento
        Get
            Return Me.descEventoField
        End Get
        Set(value As TEventoInfEventoDetEventoDescEvento)
            ' Set only from a matching descEvento element; otherwise it stays Nothing.
            Me.descEventoField = value
        End Set
    End Property

    Public Property nProt() As String
        Get
            Return Me.nProtField
        End Get
        Set(value As String)
            Me.nProtField = value
        End Set
    End Property

    Public Property xJust() As String
        Get
            Return Me.xJustField
        End Get
        Set(value As String)
            Me.xJustField = value
        End Set
    End Property

    Public Property versao() As TEventoInfEventoDetEventoVersao
        Get
            Return Me.versaoField
        End Get
        Set(value As TEventoInfEventoDetEventoVersao)
            Me.versaoField = value
        End Set
    End Property

#End Region

End Class

''' <comentario>Processo de Evento</comentario>
Public Class TProcEvento
    ''' <summary>
    ''' Processed event: the event as sent together with the reply to it.
    ''' </summary>
    Private _evento As TEvento
    Private _retEvento As TRetEvento
    Private _versao As String

    ''' <summary>
    ''' Pre-creates both halves, so evento and retEvento are never Nothing on a fresh instance,
    ''' though evento.infEvento still is.
    ''' </summary>
    Sub New()
        Me._retEvento = New TRetEvento()
        Me._evento = New TEvento()
    End Sub

    ''' <comentario>evento - Informações do Evento gerada pelo autor do evento</comentario>
    Public Property evento() As TEvento
        Get
            Return Me._evento
        End Get
        Set(value As TEvento)
            Me._evento = value
        End Set
    End Property

    ''' <comentario>retEvento - Informações do Evento retornado pela Receita Federal</comentario>
    Public Property retEvento() As TRetEvento
        Get
            Return Me._retEvento
        End Get
        Set(value As TRetEvento)
            Me._retEvento = value
        End Set
    End Property

    ''' <comentario>versao - Versão do processo de Evento</comentario>
    Public Property versao() As String
        Get
            Return Me._versao
        End Get
        Set(value As String)
            Me._versao = value
        End Set
    End Property
End Class

''' <summary>
''' Root of the reply that carries the infInut group. The group starts as Nothing because the
''' constructor creates no children.
''' </summary>
<System.Serializable()> _
<XmlRoot("retInutNFe", Namespace:="http://www.portalfiscal.inf.br/nfe")> _
Public Class TRetInutNFe

    Private _infInut As TRetInutNFeInfInut
    Private _versao As String
    ''' <summary>
    ''' Empty constructor; it exists so that XmlSerializer has the parameterless constructor it
    ''' requires.
    ''' </summary>
    Sub New()

    End Sub

    ''' <comentario>infInut - Grupo de informações do processamento da Resposta da Inutilização. (e-XML Versão 1.1).</comentario>
    Public Property infInut() As TRetInutNFeInfInut
        Get
            Return Me._infInut
        End Get
        Set(value As TRetInutNFeInfInut)
            ' Assigning Nothing keeps the existing infInut. An absent element leaves the field
            ' Nothing, so callers must check before use.
            If value Is Nothing Then
                Exit Property
            End If
            ' The instance made here is replaced at once, so infInut ends up referencing the
            ' caller's object.
            Me._infInut = New TRetInutNFeInfInut()
            Me._infInut = value
        End Set
    End Property

    Public Property versao() As String
        Get
            Return Me._versao
        End Get
        Set(value As String)
            Me._versao = value
        End Set
    End Property
End Class
