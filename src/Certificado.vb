' Lets the user choose a signing certificate from the current user's personal store in the Windows
' selection dialog, and warns by message box when it is expired or close to expiry. Get_X509 keeps
' the choice in a class field and returns it. The warnings never stop the return, so an expired
' certificate still reaches the caller. Any exception returns whatever the field holds at that
' moment.
Imports System.Security.Cryptography.X509Certificates
Public Class Certificado
    Dim Certificado_Digital As New X509Certificate2
    Dim Descricao_Certificado As String
    Public Function Get_X509() As X509Certificate2
        Try
            sProcessamento = "Aguarde... Buscando Certificado Digital."
            Dim st As New X509Store("MY", StoreLocation.CurrentUser)
            st.Open(OpenFlags.OpenExistingOnly)
            Dim certs As New X509Certificate2Collection
            certs = st.Certificates
            Dim col As New X509Certificate2Collection
            col = certs.Find(X509FindType.FindByTimeValid, DateTime.Now, False)
            Dim certscol As New X509Certificate2Collection
            ' The dialog lists certificates whose key usage includes digital signature, with no
            ' filter on validity, so an expired one can be picked; the date checks below catch
            ' that case.
            certscol = X509Certificate2UI.SelectFromCollection(certs.Find(X509FindType.FindByKeyUsage, X509KeyUsageFlags.DigitalSignature, False), "CERTIFICADO(S) DISPONÍVEL(IS)", "SELECIONE UM CERTIFICADO", X509SelectionFlag.SingleSelection)
            sProcessamento = "Pronto."
            ' Cancelling gives an empty collection; a new empty certificate replaces the field so
            ' an earlier selection is not handed back, and the one the caller holds stays intact.
            If certscol.Count = 0 Then
                Certificado_Digital = New X509Certificate2
                Return Certificado_Digital
            End If
            Certificado_Digital = certscol(0)

            Dim DataAtual As String = Format(Date.Now, "dd/MM/yyyy")
            ' Rebuilds the expiry date as a dd/MM/yyyy string from NotAfter, padding day and month
            ' to two digits (day 5 becomes 05), so both dates compare at day precision with no
            ' time of day.
            Dim DataValidade As String = Format(CDbl(Certificado_Digital.NotAfter.Day), "00") & "/" & Format(CDbl(Certificado_Digital.NotAfter.Month), "00") & "/" & Format(CDbl(Certificado_Digital.NotAfter.Year), "0000")
            ' Example: expiry 15/03 with today 01/03 gives 14 days and the under-30 warning;
            ' exactly 30 days gets its own message, and 31 or more shows nothing.
            If DateDiff(DateInterval.Day, CDate(DataAtual), CDate(DataValidade)) <= 0 Then
                MsgBox("O CERTIFICADO DIGITAL ATUAL ENCONTRA-SE VENCIDO!" & vbCrLf & "A LICENÇA DO CERTIFICADO DIGITAL DEVE SER RENOVADA COM O AGENTE AUTORIZADO." & vbCrLf & "DATA VALIDADE DO CERTIFICADO: " & DataValidade & vbCrLf & "DATA ATUAL: " & DataAtual, vbExclamation, My.Application.Info.Title)
            ElseIf DateDiff(DateInterval.Day, CDate(DataAtual), CDate(DataValidade)) < 30 Then
                MsgBox("A VALIDADE DO CERTIFICADO DIGITAL EXPIRA EM MENOS DE 30 DIAS!" & vbCrLf & "RENOVE A LICENÇA DO CERTIFICADO DIGITAL COM O AGENTE AUTORIZADO." & vbCrLf & "DATA VALIDADE DO CERTIFICADO: " & DataValidade & vbCrLf & "DATA ATUAL: " & DataAtual, vbExclamation, My.Application.Info.Title)
            ElseIf DateDiff(DateInterval.Day, CDate(DataAtual), CDate(DataValidade)) = 30 Then
                MsgBox("A VALIDADE DO CERTIFICADO DIGITAL EXPIRA EM 30 DIAS!" & vbCrLf & "RENOVE A LICENÇA DO CERTIFICADO DIGITAL COM O AGENTE AUTORIZADO." & vbCrLf & "DATA VALIDADE DO CERTIFICADO: " & DataValidade & vbCrLf & "DATA ATUAL: " & DataAtual, vbExclamation, My.Application.Info.Title)
            End If

            Return Certificado_Digital
        Catch ex As Exception
            Return Certificado_Digital
        End Try

    End Function
End Class
