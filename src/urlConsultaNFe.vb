''' <summary>
''' Picks a state tax authority web address for NFC-e lookup from two hard-coded tables: one for the
''' homologation environment and one for every other ambiente value. GetURLConsultaNFCe is the only
''' member. The ambiente check chooses the table, the UF code chooses the row, and the string is
''' returned as stored, with nothing appended. Both tables cover the same 27 two-letter codes, and
''' the class holds no state, so calls need no particular order.
''' </summary>
Public Class URLConsultaNFe

    '''<summary>
    '''  Retorna a URL do QRCode e também a da Consulta de NFC-e no site da SEFAZ.
    '''  </summary>
    '''  <param name="ambiente">Código do Ambiente.</param>
    '''  <param name="UF">UF Emissora da Nota.</param>
    '''  <returns>URL da Consulta.</returns>
    Public Function GetURLConsultaNFCe(ByVal ambiente As Int16, ByVal UF As String) As String
        ' Every branch, Case Else included, assigns URL, so it is always set before the Return.
        Dim URL As String

        ' Only Homologacao (2) selects the test (homologation) table. Any other value, including
        ' 0 or an unknown code, falls through to the live table.
        If ambiente = Tipos.TAmbiente.Homologacao Then
            ' No trimming or other clean-up of UF is done before matching. A UF of Nothing
            ' compares equal to an empty string in VB, matches no listed code and ends in Case
            ' Else.
            Select Case UF
                ' Some stored addresses end in a question mark and others do not; here AC, AM, CE,
                ' DF and SE do, in both tables. A caller that appends parameters must check the
                ' last character rather than assume one.
                Case "AC"
                    URL = "http://www.hml.sefaznet.ac.gov.br/nfce/qrcode?"
                Case "AL"
                    URL = "http://nfce.sefaz.al.gov.br/QRCode/consultarNFCe.jsp"
                Case "AP"
                    URL = "https://www.sefaz.ap.gov.br/nfcehml/nfce.php"
                Case "AM"
                    URL = "http://homnfce.sefaz.am.gov.br/nfceweb/consultarNFCe.jsp?"
                Case "BA"
                    URL = "http://hnfe.sefaz.ba.gov.br/servicos/nfce/qrcode.aspx"
                Case "CE"
                    URL = "http://nfceh.sefaz.ce.gov.br/pages/ShowNFCe.html?"
                Case "DF"
                    URL = "http://www.fazenda.df.gov.br/nfce/qrcode?"
                Case "ES"
                    URL = "http://homologacao.sefaz.es.gov.br/ConsultaNFCe/"
                Case "GO"
                    URL = "https://nfewebhomolog.sefaz.go.gov.br/nfeweb/sites/nfce/danfeNFCe"
                Case "MA"
                    URL = "http://homologacao.sefaz.ma.gov.br/portal/consultarNFCe.jsp"
                Case "MT"
                    URL = "http://homologacao.sefaz.mt.gov.br/nfce/consultanfce"
                Case "MS"
                    URL = "http://www.dfe.ms.gov.br/nfce/consulta/"
                Case "MG"
                    URL = "https://portalsped.fazenda.mg.gov.br/portalnfce/sistema/qrcode.xhtml"
                Case "PA"
                    URL = "https://appnfc.sefa.pa.gov.br/portal-homologacao/view/consultas/nfce/nfceForm.seam"
                Case "PB"
                    URL = "http://www.sefaz.pb.gov.br/nfcehom"
                Case "PR"
                    URL = "http://www.fazenda.pr.gov.br/nfce/consulta"
                Case "PE"
                    URL = "http://nfcehomolog.sefaz.pe.gov.br/nfce/consulta"
                Case "PI"
                    URL = "http://www.sefaz.pi.gov.br/nfce/qrcode"
                Case "RJ"
                    URL = "https://www.fazenda.rj.gov.br/nfce/consulta"
                Case "RN"
                    URL = "http://hom.nfce.set.rn.gov.br/consultarNFCe.aspx"
                Case "RS"
                    URL = "https://www.sefaz.rs.gov.br/NFCE/NFCE-COM.aspx"
                Case "RO"
                    URL = "http://www.nfce.sefin.ro.gov.br/consultanfce/consulta.jsp"
                Case "RR"
                    URL = "http://200.174.88.103:8080/nfce/servlet/qrcode"
                Case "SC"
                    URL = "https://hom.sat.sef.sc.gov.br/nfce/consulta"
                ' For example, GetURLConsultaNFCe(Tipos.TAmbiente.Homologacao, "SP") passes the If
                ' and returns this SP row. The same call with any other ambiente returns the SP
                ' row of the second table, which holds the same text.
                Case "SP"
                    URL = "https://www.nfce.fazenda.sp.gov.br/consulta"
                Case "SE"
                    URL = "http://www.hom.nfe.se.gov.br/nfce/qrcode?"
                Case "TO"
                    URL = "http://homologacao.sefaz.to.gov.br/nfce/qrcode"
                ' Any UF not listed returns an empty string rather than raising an error, so
                ' callers must test for it.
                Case Else
                    URL = ""
            End Select

        Else
            ' This live table is reached for every ambiente other than Homologacao. Nine rows (AL,
            ' DF, MS, PR, PI, RJ, RS, RO, SP) hold the same text as in the test table, yet each
            ' table is separate, so editing a row in one does not change the other.
            Select Case UF
                Case "AC"
                    URL = "http://www.sefaznet.ac.gov.br/nfce/qrcode?"
                Case "AL"
                    URL = "http://nfce.sefaz.al.gov.br/QRCode/consultarNFCe.jsp"
                Case "AP"
                    URL = "https://www.sefaz.ap.gov.br/nfce/nfcep.php"
                Case "AM"
                    URL = "https://sistemas.sefaz.am.gov.br/nfceweb/consultarNFCe.jsp?"
                Case "BA"
                    URL = "http://nfe.sefaz.ba.gov.br/servicos/nfce/qrcode.aspx"
                Case "CE"
                    URL = "http://nfce.sefaz.ce.gov.br/pages/ShowNFCe.html?"
                Case "DF"
                    URL = "http://www.fazenda.df.gov.br/nfce/qrcode?"
                Case "ES"
                    URL = "http://app.sefaz.es.gov.br/ConsultaNFCe/"
                Case "GO"
                    URL = "http://www.sefaz.go.gov.br/nfce/consulta"
                Case "MA"
                    URL = "http://nfce.sefaz.ma.gov.br/portal/consultarNFCe.jsp"
                Case "MT"
                    URL = "http://www.sefaz.mt.gov.br/nfce/consultanfce"
                Case "MS"
                    URL = "http://www.dfe.ms.gov.br/nfce/consulta/"
                Case "MG"
                    URL = "https://portalsped.fazenda.mg.gov.br/portalnfce"
                Case "PA"
                    URL = "https://appnfc.sefa.pa.gov.br/portal/view/consultas/nfce/nfceForm.seam"
                Case "PB"
                    URL = "http://www.sefaz.pb.gov.br/nfce"
                Case "PR"
                    URL = "http://www.fazenda.pr.gov.br/nfce/consulta"
                Case "PE"
                    URL = "http://nfce.sefaz.pe.gov.br/nfce/consulta"
                Case "PI"
                    URL = "http://www.sefaz.pi.gov.br/nfce/qrcode"
                Case "RJ"
                    URL = "https://www.fazenda.rj.gov.br/nfce/consulta"
                Case "RN"
                    URL = "http://nfce.set.rn.gov.br/consultarNFCe.aspx"
                Case "RS"
                    URL = "https://www.sefaz.rs.gov.br/NFCE/NFCE-COM.aspx"
                Case "RO"
                    URL = "http://www.nfce.sefin.ro.gov.br/consultanfce/consulta.jsp"
                Case "RR"
                    URL = "https://www.sefaz.rr.gov.br/nfce/servlet/qrcode"
                Case "SC"
                    URL = "https://sat.sef.sc.gov.br/nfce/consulta"
                Case "SP"
                    URL = "https://www.nfce.fazenda.sp.gov.br/consulta"
                Case "SE"
                    URL = "http://www.nfce.se.gov.br/nfce/qrcode?"
                Case "TO"
                    URL = "http://www.sefaz.to.gov.br/nfce/qrcode"
                ' Same fallback as the test table: an unlisted UF yields an empty string.
                Case Else
                    URL = ""
            End Select
        End If

        ' The stored text is returned unchanged; no keys or other query data are added here.
        Return URL

    End Function

End Class
