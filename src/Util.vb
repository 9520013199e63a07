' Supports electronic invoice (NF-e/NFC-e) processing. It builds the 44-digit access key and its
' check digit, signs XML with a certificate from the current user's store, looks up web service
' addresses in XML lists by environment, state and service, and appends the NFC-e QR code group.
' Gerar_Chave_NFe must run before InserirGrupoInfNFeSuplNFCe, because it sets nChave_NFe,
' dataEmissao and valorTotal, which the QR data reads. Responses go through Ler_Retorno, which
' picks a Retorno_WS handler from the root element name and then forwards Executar to it. Many
' failures are not thrown but added to Validacoes.Falha_Excessoes, and the caller gets an empty or
' default result.
Imports System.ComponentModel
Imports System.IO
Imports System.Reflection
Imports System.Text
Imports System.Xml
Imports System.Reflection.Assembly
Imports System.Xml.Linq
Imports System.Security.Cryptography
Imports System.Security.Cryptography.Xml
Imports System.Security.Cryptography.X509Certificates

''' <summary>
''' Inherits Retorno_WS only to forward Executar to a concrete handler, so Ler_Retorno must have set
''' _Retorno_WS before Executar is called.
''' </summary>
Public Class Util
    Inherits Retorno_WS
    ''' <summary>
    ''' Collects the outcome of each operation: the exceptions recorded by the catch blocks, the
    ''' success flag, the raw response node and the deserialized response object.
    ''' </summary>
    Public Validacoes As New Validacoes
    ''' <summary>
    ''' Holds the text of the last Assinar failure. It is reset at the start of each Assinar call
    ''' and stays empty when signing succeeds.
    ''' </summary>
    Dim _Falha_Validacoes_XML As String = ""
    ''' <summary>
    ''' Handler chosen by Ler_Retorno from the response root name. It stays as it was when the name
    ''' matches none of the seven handled kinds.
    ''' </summary>
    Private _Retorno_WS As Retorno_WS
    Private _Tipo_Retorno As Tipos.TRetornos

    ''' <summary>
    ''' Metódo utilziado para obter o conteudo de uma tag de um documento XML.
    ''' </summary>
    ''' <param name="xml">String para obter o conteudo da tag, espera-se que não esteja vazia e seja um XML</param>
    ''' <param name="name">String com o nome da tag que se deseja obter o conteudo, não entre menor e maior</param>
    ''' <returns>Retorna o conteudo da tag especificada em caso de sucesso, retorna String.Empty em caso de falha</returns>
    ''' <remarks>Retorno da tag sem os sinais de menor e maior (<>), 
    ''' ou seja, omite na resposta sinais de maior e menor da tag retornada
    ''' Dim Conteudo As String = ObterTagValor(xml, 'cStat')
    ''' conteudo possivelmente sera: '100'
    ''' xml.ObterTagValor('cStat')'</remarks>
    Private Function ObterTagValor(ByVal xml As String, ByVal name As String) As String
        ' Matches only a bare opening tag with no attributes, and only its first occurrence.
        ' Example: "<a><cStat>100</cStat></a>" is cut to "<cStat>100</cStat></a>", then to
        ' "<cStat>100", then becomes "100". A closing tag must follow the opening one, otherwise
        ' Remove receives -1 and throws.
        If xml <> Nothing AndAlso (Not String.IsNullOrEmpty(xml) And xml.Contains("<" & name & ">")) Then
            'Obtem o final
            Dim restante As String = xml.Remove(0, xml.IndexOf("<" & name & ">"))
            'Remove a tag final e retorna 
            Return restante.Remove(restante.IndexOf("</" & name & ">")).Replace("<" & name & ">", "")
        Else
            ' Returned for empty input or when the opening tag does not appear.
            Return String.Empty
        End If
    End Function
    Private Function ConverterParaHex(input As String) As String
        Dim result As String = String.Empty

        ' Each character becomes its code in uppercase hex with no padding. For example, "A1"
        ' gives "41" followed by "31", which is "4131", while a character below code 16 adds only
        ' one hex digit.
        For Each item In input.ToCharArray()
            Dim value = Convert.ToInt32(item)
            result &= String.Format("{0:X}", value)
        Next

        Return result
    End Function
    Private Function GerarHashSHA1(dados As String) As String

        Dim SHA1 As SHA1CryptoServiceProvider = New SHA1CryptoServiceProvider()
        Dim byteHash As Byte()
        Dim sb As String

        ' The input is read as ASCII, so characters outside that range turn into '?' before
        ' hashing.
        byteHash = System.Text.Encoding.ASCII.GetBytes(dados)
        byteHash = SHA1.ComputeHash(byteHash)
        sb = ""

        For Each b As Byte In byteHash
            ' Two lowercase hex digits per byte give a 40-character digest. The PR QR branch
            ' converts it to uppercase.
            sb &= b.ToString("x2")
        Next

        Return sb
    End Function
    Private Function ConverterParaXmlDocument(xDocument As XDocument) As XmlDocument
        Dim xmlDocument As New XmlDocument()

        ' Copies the LINQ tree into the DOM form that the signing and import code uses.
        Using xmlReader = xDocument.CreateReader()
            xmlDocument.Load(xmlReader)
        End Using

        Return xmlDocument
    End Function
    Private Function LimparNamespaceVazio(xDocument As XDocument) As XDocument
        ' Descendants are visited in document order, so a parent is moved into its namespace
        ' before its children, and the inherited namespace passes down through nested elements.
        For Each tagAtual In xDocument.Root.Descendants()
            If tagAtual.Name.NamespaceName = "" Then
                ' Drops any explicit xmlns attribute so it cannot clash with the new name.
                ' Elements imported without a namespace, such as infNFeSupl, then take the
                ' namespace of their parent.
                tagAtual.Attributes("xmlns").Remove()
                tagAtual.Name = tagAtual.Parent.Name.Namespace + tagAtual.Name.LocalName
            End If
        Next

        Return xDocument
    End Function
    ''' <summary>
    ''' Returns Nothing if the QR library throws for any reason, so callers must check for Nothing
    ''' before using the image.
    ''' </summary>
    Public Function QRCode(ByVal Dados As String) As Image
        Dim imagem As Image = Nothing
        Try
            Dim QrCodeImgControl1 As New Gma.QrCodeNet.Encoding.Windows.Forms.QrCodeImgControl()
            QrCodeImgControl1.GetQrMatrix()

            ' Lock and Freeze hold back redrawing while the brush and text change. GetQrMatrix is
            ' then called again to build the matrix for the new text before the image is read.
            QrCodeImgControl1.Lock()
            QrCodeImgControl1.Freeze()

            QrCodeImgControl1.LightBrush = Brushes.White
            QrCodeImgControl1.Text = Dados
            QrCodeImgControl1.GetQrMatrix()

            QrCodeImgControl1.UnLock()
            QrCodeImgControl1.UnFreeze()
            imagem = QrCodeImgControl1.Image
        Catch ex As Exception

        End Try

        Return imagem
    End Function

    ''' <summary>
    ''' Assina o documento com o certificado digital
    ''' </summary>
    ''' <param name="XML">Document a ser Assinado</param>
    ''' <param name="onlyAssinar">Quando True o digestValue é retornado sem alterar o xml</param>
    ''' <returns>Document Assinado</returns>
    ''' <remarks></remarks>
    Public Function Assinar(ByRef XML As XmlDocument, Optional ByVal onlyAssinar As Boolean = False, Optional ByRef digestValue As String = "") As Boolean
        ' Stays False unless a reference was built and signed. Every failure path below only sets
        ' _Falha_Validacoes_XML and leaves this False.
        Dim Assinou As Boolean = False
        Try
            Dim Tag_Toda_Assinatura As String = ""
            Dim Requer_Assinatura As String = ""
            Dim Requer_Assinatura_COM_ID As String = ""
            Dim Certificado_Nome As String = ""
            _Falha_Validacoes_XML = ""
            ' Turns off whitespace preservation before signing, so whitespace nodes are not kept
            ' when later nodes are loaded.
            XML.PreserveWhitespace = False

            ' Chooses the element that will receive the signature. When more than one container is
            ' present, the later check wins, so inutNFe overrides evento, which overrides NFe.
            If XML.GetElementsByTagName("enviNFe").Count > 0 Then
                Requer_Assinatura_COM_ID = "NFe"
            End If
            If XML.GetElementsByTagName("envEvento").Count > 0 Then
                Requer_Assinatura_COM_ID = "evento"
            End If
            If XML.GetElementsByTagName("inutNFe").Count > 0 Then
                Requer_Assinatura_COM_ID = "inutNFe"
            End If
            '
            If XML.GetElementsByTagName("infNFe").Count > 0 Then : Tag_Toda_Assinatura = "infNFe" : End If
            If XML.GetElementsByTagName("infCanc").Count > 0 Then : Tag_Toda_Assinatura = "infCanc" : End If
            If XML.GetElementsByTagName("infInut").Count > 0 Then : Tag_Toda_Assinatura = "infInut" : End If
            If XML.GetElementsByTagName("infCons").Count > 0 Then : Tag_Toda_Assinatura = "infCons" : End If
            If XML.GetElementsByTagName("infEvento").Count > 0 Then : Tag_Toda_Assinatura = "infEvento" : End If
            If XML.GetElementsByTagName("downloadNFe").Count > 0 Then : Tag_Toda_Assinatura = "downloadNFe" : End If

            Requer_Assinatura = Tag_Toda_Assinatura

            ' A document with none of the signable tags is treated as needing no signature and
            ' reports success without signing.
            If Trim(Tag_Toda_Assinatura) = "" Then
                Return True
            End If

            If Not IsDBNull(Certificado_Digital) Then
                Certificado_Nome = Certificado_Digital.Subject.ToString()
                Dim certificado As X509Certificate2 = New X509Certificate2
                ' Looks up the certificate again in the current user's personal store, matching
                ' the subject distinguished name taken from Certificado_Digital, and uses the
                ' first match.
                Dim store As X509Store = New X509Store("MY", StoreLocation.CurrentUser)
                store.Open(OpenFlags.OpenExistingOnly)
                Dim certificados As X509Certificate2Collection = New X509Certificate2Collection(store.Certificates)
                Dim certificadosEncontrados As X509Certificate2Collection = New X509Certificate2Collection(certificados.Find(X509FindType.FindBySubjectDistinguishedName, Certificado_Nome, False))
                If certificadosEncontrados.Count = 0 Then
                    _Falha_Validacoes_XML = "PROBLEMAS NO CERTIFICADO DIGITAL"
                Else
                    sProcessamento = "Aguarde... Assinando Documento NF-e."
                    certificado = certificadosEncontrados(0)
                    XML.PreserveWhitespace = False
                    Try
                        Dim laco As Integer = XML.GetElementsByTagName(Tag_Toda_Assinatura).Count
                        ' Exactly one element to sign is required; zero or more than one is
                        ' reported and the document is left unsigned.
                        If laco = 0 Then
                            _Falha_Validacoes_XML = "A TAG [" & Tag_Toda_Assinatura.Trim & "] PARA ASSINATURA DO XML NÃO EXISTE"
                        ElseIf laco > 1 Then
                            _Falha_Validacoes_XML = "A TAG [" & Tag_Toda_Assinatura.Trim & "] PARA ASSINATURA DO XML NÃO É ÚNICA."
                        Else
                            Try
                                Dim signedXml As SignedXml = New SignedXml(XML)
                                signedXml.SigningKey = certificado.PrivateKey
                                Dim digestRef As Reference = New Reference
                                Dim attrList As XmlAttributeCollection = XML.GetElementsByTagName(Tag_Toda_Assinatura).Item(0).Attributes
                                ' The reference points to the element's Id attribute as "#Id". An
                                ' element with no Id attribute gets no reference, so nothing is
                                ' signed and Assinou stays False.
                                For Each att As XmlAttribute In attrList
                                    If att.Name = "Id" Then
                                        digestRef.Uri = "#" & att.InnerText
                                        ' Enveloped-signature plus C14N canonicalization: the
                                        ' digest leaves out the signature itself and is computed
                                        ' over the canonical form of the element.
                                        Dim env As XmlDsigEnvelopedSignatureTransform = New XmlDsigEnvelopedSignatureTransform()
                                        digestRef.AddTransform(env)
                                        Dim c14 As XmlDsigC14NTransform = New XmlDsigC14NTransform()
                                        digestRef.AddTransform(c14)
                                        signedXml.AddReference(digestRef)
                                        Dim keyInfo As KeyInfo = New KeyInfo()
                                        keyInfo.AddClause(New KeyInfoX509Data(certificado))
                                        signedXml.KeyInfo = keyInfo
                                        signedXml.ComputeSignature()
                                        Dim xmlDigitalSignature As XmlElement = signedXml.GetXml()
                                        If Not onlyAssinar Then
                                            If Requer_Assinatura_COM_ID = "inutNFe" Then
                                                ' For inutilização the signature goes under the
                                                ' document root. For the others it goes under the
                                                ' child of the root named by
                                                ' Requer_Assinatura_COM_ID.
                                                XML.DocumentElement.AppendChild(XML.ImportNode(xmlDigitalSignature, True))
                                            Else
                                                XML.DocumentElement(Requer_Assinatura_COM_ID).AppendChild(XML.ImportNode(xmlDigitalSignature, True))
                                            End If
                                        End If
                                        ' The digest is read from the signature element itself, so
                                        ' it is returned even when onlyAssinar leaves the document
                                        ' unchanged.
                                        digestValue = ObterTagValor(xmlDigitalSignature.OuterXml, "DigestValue")
                                        Assinou = True
                                    End If
                                Next
                            Catch ex As Exception
                                _Falha_Validacoes_XML = "ERRO: AO ASSINAR O DOCUMENTO - " & ex.Message
                            End Try
                        End If
                    Catch ex As Exception
                        _Falha_Validacoes_XML = "ERRO: XML MAL FORMADO - " & ex.Message
                    End Try
                End If
            End If
        Catch ex As Exception

        End Try
        Return Assinou
    End Function
    ''' <summary>
    ''' When X_Inverter is False it maps a two-letter state to its two-digit code, for example "SP"
    ''' to "35". When it is True it maps back, so "35" gives "SP". Any value not in the table
    ''' returns "".
    ''' </summary>
    Public Function UF_N(UF As String, X_Inverter As Boolean) As String
        Dim UF_Numero As String = ""

        Try
            sProcessamento = "Aguarde... Consultando Código do Estado/UF."
            If Not X_Inverter Then
                'UF para Código
                If UF = "RO" Then UF_Numero = "11"
                If UF = "AC" Then UF_Numero = "12"
                If UF = "AM" Then UF_Numero = "13"
                If UF = "RR" Then UF_Numero = "14"
                If UF = "PA" Then UF_Numero = "15"
                If UF = "AP" Then UF_Numero = "16"
                If UF = "TO" Then UF_Numero = "17"
                If UF = "MA" Then UF_Numero = "21"
                If UF = "PI" Then UF_Numero = "22"
                If UF = "CE" Then UF_Numero = "23"
                If UF = "RN" Then UF_Numero = "24"
                If UF = "PB" Then UF_Numero = "25"
                If UF = "PE" Then UF_Numero = "26"
                If UF = "AL" Then UF_Numero = "27"
                If UF = "SE" Then UF_Numero = "28"
                If UF = "BA" Then UF_Numero = "29"
                If UF = "MG" Then UF_Numero = "31"
                If UF = "ES" Then UF_Numero = "32"
                If UF = "RJ" Then UF_Numero = "33"
                If UF = "SP" Then UF_Numero = "35"
                If UF = "PR" Then UF_Numero = "41"
                If UF = "SC" Then UF_Numero = "42"
                If UF = "RS" Then UF_Numero = "43"
                If UF = "MS" Then UF_Numero = "50"
                If UF = "MT" Then UF_Numero = "51"
                If UF = "GO" Then UF_Numero = "52"
                If UF = "DF" Then UF_Numero = "53"
            Else
                'Codigo para UF
                If UF = "11" Then UF_Numero = "RO"
                If UF = "12" Then UF_Numero = "AC"
                If UF = "13" Then UF_Numero = "AM"
                If UF = "14" Then UF_Numero = "RR"
                If UF = "15" Then UF_Numero = "PA"
                If UF = "16" Then UF_Numero = "AP"
                If UF = "17" Then UF_Numero = "TO"
                If UF = "21" Then UF_Numero = "MA"
                If UF = "22" Then UF_Numero = "PI"
                If UF = "23" Then UF_Numero = "CE"
                If UF = "24" Then UF_Numero = "RN"
                If UF = "25" Then UF_Numero = "PB"
                If UF = "26" Then UF_Numero = "PE"
                If UF = "27" Then UF_Numero = "AL"
                If UF = "28" Then UF_Numero = "SE"
                If UF = "29" Then UF_Numero = "BA"
                If UF = "31" Then UF_Numero = "MG"
                If UF = "32" Then UF_Numero = "ES"
                If UF = "33" Then UF_Numero = "RJ"
                If UF = "35" Then UF_Numero = "SP"
                If UF = "41" Then UF_Numero = "PR"
                If UF = "42" Then UF_Numero = "SC"
                If UF = "43" Then UF_Numero = "RS"
                If UF = "50" Then UF_Numero = "MS"
                If UF = "51" Then UF_Numero = "MT"
                If UF = "52" Then UF_Numero = "GO"
                If UF = "53" Then UF_Numero = "DF"
            End If
            sProcessamento = "Pronto."

        Catch ex As Exception

        End Try

        Return UF_Numero
    End Function
    Public Sub Ler_Retorno(Node As XmlNode)
        Try
            Dim Obj As Object
            Dim mStream As New MemoryStream
            ' Writes the node as UTF-8 into memory and rewinds the stream, so the deserializer
            ' reads from the start. The node name selects the target type.
            Dim xmlTW As New System.Xml.XmlTextWriter(mStream, Encoding.UTF8)
            Node.WriteTo(xmlTW)
            xmlTW.Flush()
            mStream.Seek(0, SeekOrigin.Begin)
            'Tratar nomeclatura para Auto Completar :)
            Obj = New Serializar(Me).Deserializar_Objeto(mStream, Node.Name)
            xmlTW.Close()
            Dim NodeReader As New System.Xml.XmlNodeReader(Node)
            Dim doc = XDocument.Load(NodeReader)
            Dim xmlns = doc.Root.Name.Namespace

            ' The root name must be a member of TRetornos, otherwise Parse throws and the whole
            ' method ends in the recorded-exception path.
            _Tipo_Retorno = [Enum].Parse(GetType(Tipos.TRetornos), Node.Name)
            If _Tipo_Retorno = Tipos.TRetornos.retEnviNFe Then
                _Retorno_WS = New Retorno_Envio
            End If
            If _Tipo_Retorno = Tipos.TRetornos.retEnvEvento Then
                _Retorno_WS = New Retorno_Evento
            End If
            If _Tipo_Retorno = Tipos.TRetornos.retConsReciNFe Then
                _Retorno_WS = New Retorno_Recibo
            End If
            If _Tipo_Retorno = Tipos.TRetornos.retConsSitNFe Then
                _Retorno_WS = New Retorno_Situacao
            End If
            If _Tipo_Retorno = Tipos.TRetornos.retInutNFe Then
                _Retorno_WS = New Retorno_Inutilizacao
            End If
            If _Tipo_Retorno = Tipos.TRetornos.retDistDFeInt Then
                _Retorno_WS = New Retorno_DownloadNFe
            End If
            If _Tipo_Retorno = Tipos.TRetornos.retConsStatServ Then
                _Retorno_WS = New Retorno_Status
            End If

            '
            Me.Executar(Node, Me.Validacoes)
            ' A request counts as successful when either the protocol status or the request status
            ' is one of these codes.
            Dim Codigos_Sucesso_Solicitacao As New List(Of String)() From {"100", "101", "102", "107", "150", "140", "135", "138"}
            Validacoes.Sucesso_Solicitacao = False
            '
            If Codigos_Sucesso_Solicitacao.Contains(Validacoes.Retorno_Protocolo.cStat) Or Codigos_Sucesso_Solicitacao.Contains(Validacoes.Retorno_Solicitacao.cStat) Then
                Validacoes.Sucesso_Solicitacao = True
            End If
            ' Any text containing "Rejei" anywhere in the response overrides a success code. For
            ' example, cStat "100" together with an xMotivo holding "Rejeicao" ends as False.
            If Node.OuterXml.Contains("Rejei") Then
                Validacoes.Sucesso_Solicitacao = False
            End If
            '
            Me.Validacoes.Xml_Retorno = Node
            Me.Validacoes.Dados_Retorno_Solicitacao = Obj
        Catch ex As Exception
            Me.Validacoes.Falha_Excessoes.Add(New System.Exception("Natureza do Evento: " & MethodBase.GetCurrentMethod.Name, ex))
        End Try

    End Sub
    Public Overrides Sub Executar(ByVal Node As XmlNode, ByVal Validacoes As Validacoes)
        ' Forwards to the handler chosen by Ler_Retorno; calling this before Ler_Retorno has set
        ' _Retorno_WS fails.
        _Retorno_WS.Executar(Node, Validacoes)

    End Sub
    Private Function Criptografar(ByVal texto As String) As String
        Try
            Dim sSenha As String = "@159!357%"

            Dim DES As New System.Security.Cryptography.TripleDESCryptoServiceProvider
            Dim hashMD5 As New System.Security.Cryptography.MD5CryptoServiceProvider

            ' The Triple DES key is the 16-byte MD5 of a fixed passphrase, which makes it a
            ' two-key Triple DES key. ECB mode means equal input always yields equal output, which
            ' makes the derived cNF repeatable for the same number.
            DES.Key = hashMD5.ComputeHash(System.Text.ASCIIEncoding.ASCII.GetBytes(sSenha))
            DES.Mode = System.Security.Cryptography.CipherMode.ECB
            Dim Encripta As System.Security.Cryptography.ICryptoTransform = DES.CreateEncryptor
            Dim buffer As Byte() = System.Text.ASCIIEncoding.ASCII.GetBytes(texto)
            Return Convert.ToBase64String(Encripta.TransformFinalBlock(buffer, 0, buffer.Length))
        Catch ex As Exception
            ' Any encryption error yields "", which ObterNumeroCriptografado then pads to
            ' "00000000".
            Return ""
        End Try
    End Function
    Private Function ObterNumeroCriptografado(Numero As String) As String
        Dim numeroCripto As String = Criptografar(Numero)
        Dim sb As StringBuilder = New StringBuilder()

        For Each c As Char In numeroCripto.ToCharArray()
            ' Each Base64 character becomes its decimal character code. For example, "Ab" gives
            ' "65" then "98", which is "6598". Only the first 8 digits are kept, padded on the
            ' left with zeros if fewer.
            sb.Append(Asc(c).ToString())
        Next

        Return sb.ToString().PadLeft(8, "0"c).Substring(0, 8)
    End Function

    Public Sub Gerar_Chave_NFe(ByVal NFe As Global.prineTor.NFe)
        Try
            ' cNF is derived from nNF, so the same invoice number always gives the same code.
            NFe.infNFe.ide.cNF = ObterNumeroCriptografado(NFe.infNFe.ide.nNF)

            ' Joins 43 digits: state code (2), year yy (2), month MM (2), CNPJ (14), model (2),
            ' series (3), number (9), emission type (1) and cNF (8). The inner Format calls do the
            ' zero padding of date, series and number, because String.Format ignores numeric
            ' patterns for string arguments.
            nChave_NFe = String.Format("{0:00}", NFe.infNFe.ide.cUF) & String.Format("{0:00}", Format(CDbl(Format(CDate(NFe.infNFe.ide.dhEmi), "yy")), "00")) &
                                          String.Format("{0:00}", Format(CDbl(Format(CDate(NFe.infNFe.ide.dhEmi), "MM")), "00")) &
                                          String.Format("{0:00000000000000}", NFe.infNFe.emit.CNPJ) &
                                          String.Format("{0:00}", CInt(NFe.infNFe.ide.modelo)) &
                                          String.Format("{0:000}", Format(CDbl(NFe.infNFe.ide.serie), "000")) &
                                          String.Format("{0:000000000}", Format(CDbl(NFe.infNFe.ide.nNF), "000000000")) &
                                          String.Format("{0:0}", CInt(NFe.infNFe.ide.tpEmis)) &
                                          NFe.infNFe.ide.cNF

            ' Keeps the two-digit day and the invoice total for the contingency QR data built in
            ' InserirGrupoInfNFeSuplNFCe.
            dataEmissao = Format(CDbl(Format(CDate(NFe.infNFe.ide.dhEmi), "dd")), "00")
            valorTotal = NFe.infNFe.total.ICMSTot.vNF
            'Calcula DV
            NFe.infNFe.ide.cDV = Calcula_Chave_DV(nChave_NFe)
            ' Appends the check digit to form the 44-character key, which is also stored as the
            ' element Id that Assinar signs.
            nChave_NFe = nChave_NFe & NFe.infNFe.ide.cDV
            NFe.infNFe.Id = nChave_NFe
        Catch ex As Exception
            Me.Validacoes.Falha_Excessoes.Add(New System.Exception("Natureza do Evento: " & MethodBase.GetCurrentMethod.Name, ex))
        End Try
    End Sub
    Public Function Calcula_Chave_DV(ByVal Numero As String) As String
        Dim intDigito As Integer = 0
        Try
            ' Weights 2 to 9, repeated, applied from the rightmost digit leftwards. The 43 entries
            ' match the longest key accepted.
            Dim Pesos As Integer() = {2, 3, 4, 5, 6, 7, 8, 9, 2, 3, 4, 5, 6, 7, 8, 9, 2, 3, 4, 5, 6, 7, 8, 9, 2, 3, 4, 5, 6, 7, 8, 9, 2, 3, 4, 5, 6, 7, 8, 9, 2, 3, 4}
            If Numero.Length > 43 Then
                Throw New Exception("A CHAVE EXCEDE A QUANTIDADE DE DIGITOS SUPORTADA!")
            End If
            Dim Soma As Integer = 0
            Dim Intervalo As Integer = 0
            ' Example: for "123" the sum is 3×2 + 2×3 + 1×4 = 16, and (16×10) Mod 11 = 6, so the
            ' digit is "6".
            For Laco As Integer = Numero.Length - 1 To 0 Step -1
                Soma += ((Convert.ToInt32(Numero(Laco).ToString)) * Pesos(Intervalo))
                Intervalo += 1
            Next
            ' Multiplying by 10 modulo 11 gives the same result as 11 minus (Soma Mod 11). A
            ' remainder of 0 gives 0, and a result of 10 is set to 0 below.
            intDigito = (Soma * 10) Mod 11
            If intDigito >= 10 Then intDigito = 0
        Catch ex As Exception
            ' On a key that is too long or a non-digit character, intDigito stays 0, so "0" is
            ' returned along with the recorded exception.
            Me.Validacoes.Falha_Excessoes.Add(New System.Exception("Natureza do Evento: " & MethodBase.GetCurrentMethod.Name, ex))
        End Try
        Return intDigito.ToString
    End Function
    Public Function [Get_URL](Servico As String) As String
        '            <nfe>
        '  <AM tipo="homologacao">
        '    <NFeRecepcao>https://homnfe.sefaz.am.gov.br/services2/services/nfeRecepcao</NFeRecepcao>
        '    <NFeRetRecepcao>https://homnfe.sefaz.am.gov.br/services2/services/nfeRetRecepcao</NFeRetRecepcao>
        '  </AM>
        '</nfe>
        Dim respostaURLValida As String = ""
        Try
            Dim Doc As New XDocument
            Dim Node As String = ""
            Dim Servico_Arquivo As String = ""
            Dim Servico_Arquivo_Child As String = ""
            ' The model in use selects the embedded list and its root element: NF-e or NFC-e.
            If Variaveis.modSintegra = Tipos.TModelo_Sintegra.NFe Then
                Servico_Arquivo = "nfews.xml"
                Servico_Arquivo_Child = "nfe"
            Else
                Servico_Arquivo = "nfcews.xml"
                Servico_Arquivo_Child = "nfce"
            End If

            If File.Exists(Servico_Arquivo) Then
                ' Deletes any loose copy of the list file from the working directory; the address
                ' always comes from the copy embedded in the executable.
                File.Delete(Servico_Arquivo)
            End If
            'Ler Webservices Estaticamente do Executavel em EMBEDDED 
            Dim Assembly = Reflection.Assembly.GetExecutingAssembly()
            Dim reader As New StreamReader(Assembly.GetManifestResourceStream(String.Format("prineTor.{0}", Servico_Arquivo)), Encoding.UTF7)
            Node = reader.ReadToEnd()
            reader.Close()
            Dim xDoc As XDocument = XDocument.Parse(Node)
            xDoc.CreateWriter()
            ' Follows the path root / environment / state / service. A missing level makes the
            ' next Element call fail, or yields Nothing, so either way the exception is recorded
            ' and "" is returned.
            Dim elementoServico As XElement = (From qry In xDoc.Descendants(Servico_Arquivo_Child)
                                      Select qry.Element(tpAmb.ToString).Element(Variaveis.UF).Element(Servico)).FirstOrDefault()

            If elementoServico IsNot Nothing Then
                respostaURLValida = elementoServico.Value
            Else
                Throw New System.Exception($"Endereço WebService [{Servico}-{tpAmb}-{UF}] não Localizado.")
            End If
        Catch ex As Exception
            Me.Validacoes.Falha_Excessoes.Add(New System.Exception("Natureza do Evento: " & MethodBase.GetCurrentMethod.Name, ex))
        End Try
        Return respostaURLValida
    End Function

    Public Function GetWebServiceNFCe4(Servico As String) As String
        Dim respostaURLValida As String = ""
        Try
            Dim xDoc As XDocument = New XDocument()
            Dim webServices As String = ""
            Dim webServicesDefaultRoot As String = "WebServices"
            Dim doc As XmlDocument = New XmlDocument()

            ' In this mode the lists are read from the embedded resources. MdeEvento uses the NF-e
            ' list with root "nfe", and every other service uses the NFC-e list with root
            ' "WebServices".
            If (pequenasEmpresas) Then
                If (Servico = "MdeEvento") Then
                    webServices = "nfews.xml"
                    webServicesDefaultRoot = "nfe"
                Else
                    webServices = "nfcews.xml"
                End If

                Dim assembly As Assembly = Assembly.GetExecutingAssembly()
                Dim reader As StreamReader = New StreamReader(assembly.GetManifestResourceStream(String.Format("prineTor.{0}", webServices)), Encoding.UTF7)
                webServices = reader.ReadToEnd()
                reader.Close()
                xDoc = XDocument.Parse(webServices)

                ' Checks only that the root name appears somewhere in the text, not that it is the
                ' root element.
                If (webServices.Contains(webServicesDefaultRoot) = False) Then
                    Throw New Exception("Arquivo de webservices não encontrado!")
                End If
            Else
                ' Otherwise the NFC-e list must sit next to the executable. If it is missing, a
                ' message box is shown and "" is returned without recording an exception.
                webServices = $"{My.Application.Info.DirectoryPath}\nfcews.xml"

                If (File.Exists(webServices) = False AndAlso pequenasEmpresas = False) Then
                    MsgBox("Arquivo de webservices não encontrado!", MsgBoxStyle.Critical, "Arquivo não encontrado")
                    Return ""
                End If

                Dim reader As StreamReader = New StreamReader(webServices, System.Text.Encoding.UTF8)
                webServices = reader.ReadToEnd()
                reader.Close()
                xDoc = XDocument.Parse(webServices)
            End If

            xDoc.CreateWriter()
            Dim serviceNFe = xDoc.Descendants(webServicesDefaultRoot).Select(
                Function(xml_linq)
                    Return xml_linq.Element(tpAmb.ToString).
                                    Element(Variaveis.UF).
                                    Element(Servico)
                End Function).FirstOrDefault

            If (serviceNFe IsNot Nothing) Then
                respostaURLValida = serviceNFe.Value
            Else
                Throw New Exception($"Endereço WebService [{Servico}{vbNewLine}{tpAmb.ToString} - {UF}] não Localizado.")
            End If
        Catch ex As Exception
            ' Unlike the other lookups, only the message text is kept here, not the inner
            ' exception.
            Me.Validacoes.Falha_Excessoes.Add(New System.Exception($"Natureza do Evento: {MethodBase.GetCurrentMethod.Name} - {ex.Message}"))
        End Try
        Return respostaURLValida
    End Function
    Public Function ValidarInfNFeSuplNFCe(tpAmb As Tipos.TAmbiente) As Boolean
        ' Homologation always needs the supplementary group. Production needs it only on or after
        ' a fixed cutoff date, because the string is converted to a date for the comparison.
        If tpAmb = Tipos.TAmbiente.Homologacao Then
            Return True
        ElseIf tpAmb = Tipos.TAmbiente.Producao And DateTime.Now >= "2015-12-01" Then
            Return True
        Else
            Return False
        End If
    End Function


    Public Function InserirGrupoInfNFeSuplNFCe(xml As XmlDocument, digestValue As String, enviNFe As enviNFe, versaoNFe As String, XmlContingencia As Boolean) As XmlDocument
        Try
            Dim digestValueHex As String = ConverterParaHex(digestValue)
            Dim dhEmiHex As String = ConverterParaHex(enviNFe.NFe.infNFe.ide.dhEmi)
            Dim dadosQrCode As String = ""
            Dim urlConsulta As String = ""

            ' The query address goes into urlChave, while the QR base URL is taken from the
            ' nfceUrlSefaz resource by environment and state.
            urlConsulta = (New URLConsultaNFe).GetURLConsultaNFCe(tpAmb, UF)

            Dim doc As XDocument = XDocument.Parse(My.Resources.nfceUrlSefaz)

            Dim isProducao As Boolean = (tpAmb = Tipos.TAmbiente.Producao)

            Dim xUrlQrCodeProducao = (From qry In doc.Descendants("nfce")
                                      Select qry.Element("Producao").Element(UF)).FirstOrDefault()

            Dim xUrlQrCodeHomologacao = (From qry In doc.Descendants("nfce")
                                         Select qry.Element("Homologacao").Element(UF)).FirstOrDefault()

            Dim urlQrCode As XElement = IIf(isProducao, xUrlQrCodeProducao, xUrlQrCodeHomologacao)

            ' Online layout: key|2|environment|token id. Contingency layout:
            ' key|3|environment|day|total|recipient type|document. For example, a contingency
            ' issue on day 05 with a total of "12,50" and no recipient gives "...|3|2|05|12.50|3|"
            ' in homologation.
            If Not XmlContingencia Then
                dadosQrCode = $"{nChave_NFe}|2|{CInt(tpAmb).ToString()}|{CDbl(idToken)}"
            ElseIf XmlContingencia Then
                Dim tipo As String = ""
                Dim numero As String = ""

                ' The recipient type is 1 with the CNPJ, 2 with the CPF, or 3 with an empty
                ' document when neither is filled or there is no recipient.
                If enviNFe.NFe.infNFe.dest IsNot Nothing AndAlso enviNFe.NFe.infNFe.dest.CNPJ IsNot Nothing AndAlso enviNFe.NFe.infNFe.dest.CNPJ.ToString <> "" Then
                    tipo = "1"
                    numero = enviNFe.NFe.infNFe.dest.CNPJ
                ElseIf enviNFe.NFe.infNFe.dest IsNot Nothing AndAlso enviNFe.NFe.infNFe.dest.CPF IsNot Nothing AndAlso enviNFe.NFe.infNFe.dest.CPF.ToString() <> "" Then
                    tipo = "2"
                    numero = enviNFe.NFe.infNFe.dest.CPF
                Else
                    tipo = "3"
                End If

                dadosQrCode = nChave_NFe & "|3|" & CInt(tpAmb).ToString() + "|" + dataEmissao + "|" + valorTotal.Replace(",", ".") + "|" + tipo + "|" + numero
            End If

            Dim node As String

            If Not XmlContingencia Then
                ' Online in PR, the QR carries the data plus the uppercase SHA-1 of the data
                ' joined with token. Other states get only the key, "3" and the environment, and
                ' dadosQrCode is not used.
                If UF = "PR" Then
                    node = ObterTagsConsultaQrCode(urlQrCode.Value, dadosQrCode,
                                               GerarHashSHA1(dadosQrCode & token).ToUpper(), urlConsulta.Trim())
                Else
                    Dim str As StringBuilder = New StringBuilder()
                    str.Append("<infNFeSupl>")
                    str.Append($"<qrCode><![CDATA[{urlQrCode.Value}?p={nChave_NFe}|3|{CInt(tpAmb).ToString()}]]></qrCode>")
                    str.Append($"<urlChave>{urlConsulta}</urlChave>")
                    str.Append("</infNFeSupl>")
                    node = str.ToString()
                End If

            Else
                ' In contingency the QR data is RSA-signed with the certificate whose subject
                ' matches Certificado_Digital. If none is found, an empty certificate is passed
                ' and AssinarTextoComCertificado throws.
                Dim storeCert As X509Store = New X509Store(StoreName.My, StoreLocation.CurrentUser)
                storeCert.Open(OpenFlags.ReadOnly)
                Dim certificadoDig As String = Certificado_Digital.Subject.ToString()
                Dim certificate As X509Certificate2 = New X509Certificate2
                Dim certificates As X509Certificate2Collection = New X509Certificate2Collection(storeCert.Certificates)
                Dim filteredCertificates As X509Certificate2Collection = New X509Certificate2Collection(certificates.Find(X509FindType.FindBySubjectDistinguishedName, certificadoDig, False))

                If (filteredCertificates.Count > 0) Then
                    certificate = filteredCertificates(0)
                End If

                node = ObterTagsConsultaQrCode(urlQrCode.Value, dadosQrCode,
                                               AssinarTextoComCertificado(dadosQrCode, certificate), urlConsulta.Trim())
            End If

            Dim xml_interno As XmlDocument = New XmlDocument()
            xml_interno.LoadXml(node)
            Dim importedNode = xml_interno.DocumentElement
            ' The group is added as the last child of the NFe element under the document root. The
            ' argument xml is changed in place, as well as being returned in cleaned form.
            xml.DocumentElement("NFe").AppendChild(xml.ImportNode(importedNode, True))

            ' Passing the document through XDocument moves the imported infNFeSupl, which has no
            ' namespace, into the NFe namespace before it is turned back into an XmlDocument.
            Return ConverterParaXmlDocument(LimparNamespaceVazio(XDocument.Parse(xml.OuterXml)))
        Catch ex As Exception
            Throw ex
        End Try
    End Function

    Function AssinarTextoComCertificado(dadosParaAssinar As String, certificado As X509Certificate2) As String

        Try

            Dim XByte As Byte() = System.Text.Encoding.UTF8.GetBytes(dadosParaAssinar)

            ' Works only when the private key is exposed as RSACryptoServiceProvider; any other
            ' key type, or no private key, leads to the exception below.
            Dim rsa As RSACryptoServiceProvider = TryCast(certificado.PrivateKey, RSACryptoServiceProvider)

            If rsa Is Nothing Then

                Throw New Exception("Chave privada não encontrada no certificado.")

            End If

            ' Produces a PKCS#1 v1.5 signature over the SHA-1 hash of the UTF-8 bytes, returned as
            ' Base64.
            Return Convert.ToBase64String(rsa.SignData(XByte, CryptoConfig.MapNameToOID("SHA1")))

        Catch ex As Exception

            ' Every failure is rethrown as a new exception that keeps only the original message.
            Throw New Exception("Erro ao gerar a assinatura: " & ex.Message)

        End Try

    End Function
    Private Function ObterTagsConsultaQrCode(url As String, nSeqGerarHash As String, gerarHash As String, urlConsulta As String) As String
        Dim retorno As StringBuilder = New StringBuilder()
        retorno.Append("<infNFeSupl>")
        ' CDATA keeps the characters of the URL, data and hash from needing XML escaping. The
        ' urlChave value is inserted as it is, so it must not contain XML special characters.
        retorno.Append($"<qrCode><![CDATA[{url}?p={nSeqGerarHash}|{gerarHash}]]></qrCode>")
        retorno.Append($"<urlChave>{urlConsulta}</urlChave>")
        retorno.Append("</infNFeSupl>")
        Return retorno.ToString()
    End Function
End Class
