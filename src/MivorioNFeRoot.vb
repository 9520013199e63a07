' Drives one fiscal web-service request from start to finish. The constructor copies settings into
' the shared Variaveis module and prepares the NFCe working folders. Validar picks the request
' object matching Operacao, serializes it into XML_Enviar and signs it. Executar sends that
' document, swaps in the Util held by the chosen service and lets that service wrap the reply.
' Validacoes carries the failure text, exceptions and reply data these steps leave behind, and
' Operacao plus the matching request field must be set before Validar or Executar runs.
Imports System.IO
Imports System.Xml


Public Class prineTor
    Public enviNFe As enviNFe
    Public envEvento As New envEvento
    Public consSitNFe As consSitNFe
    Public consReciNFe As consReciNFe
    Public consStatServ As consStatServ
    Public inutNFe As inutNFe
    Public downloadNFe As distDFeInt
    ''' <summary>
    ''' Holds the serialized request built by Validar. Executar skips validation while it is set, so
    ''' it must be cleared to rebuild after changing Operacao or a request object.
    ''' </summary>
    Public XML_Enviar As XmlDocument
    Public Operacao As Tipos.TServico
    ''' <summary>
    ''' Executar replaces this with the Util of the service that ran, so after a call its Validacoes
    ''' hold that service's results.
    ''' </summary>
    Public Util As Util = New Util()
    Public VersaoNFe As String
    Public pequenasEmpresas As Boolean = False
    Private Certificado As New Certificado
    Private Tipo_Servico As Tipos.TServico
    ''' <summary>
    ''' Request object chosen by Validar from Tipo_Servico; Executar calls it, so Validar must have
    ''' run first.
    ''' </summary>
    Private Executar_WS As Executar_WS


    Public Sub New()

    End Sub


    ''' <summary>
    ''' Settings go into the shared Variaveis rather than this instance, so every request object
    ''' built later reads the same UF, environment and certificate.
    ''' </summary>
    Public Sub New(ByVal Dados As Inicializacao)
        Inicializa()
        Variaveis.modSintegra = Dados.modSintegra
        Variaveis.Certificado_Digital = Dados.Certificado_Digital
        Variaveis.UF = Dados.cUF
        Variaveis.tpAmb = Dados.tpAmb
        Variaveis.Somente_Gerar_XML = Dados.Somente_Gerar_XML
        Variaveis.token = Dados.token
        Variaveis.idToken = Dados.idToken

        ' A certificate whose Handle is 0 counts as absent. When requests will really be sent, one
        ' is fetched through Certificado.Get_X509 and written back into Dados so the caller holds
        ' it too.
        If (Not Variaveis.Somente_Gerar_XML AndAlso Variaveis.Certificado_Digital.Handle = 0) Then
            Variaveis.Certificado_Digital = Certificado.Get_X509()
            Dados.Certificado_Digital = Variaveis.Certificado_Digital
        End If
    End Sub

    ''' <summary>
    ''' Deletes request and reply files left by an earlier run in the NFCe folder beside the
    ''' executable, then creates any missing subfolder; existing folders and their contents are
    ''' kept.
    ''' </summary>
    Public Sub Inicializa()

        If File.Exists(My.Application.Info.DirectoryPath & "\NFCe\Retorno_WS.xml") Then File.Delete(My.Application.Info.DirectoryPath & "\NFCe\Retorno_WS.xml")
        If File.Exists(My.Application.Info.DirectoryPath & "\NFCe\consSitNFe.xml") Then File.Delete(My.Application.Info.DirectoryPath & "\NFCe\consSitNFe.xml")
        If File.Exists(My.Application.Info.DirectoryPath & "\NFCe\consStatServ.xml") Then File.Delete(My.Application.Info.DirectoryPath & "\NFCe\consStatServ.xml")
        If File.Exists(My.Application.Info.DirectoryPath & "\NFCe\cabecMsg.xml") Then File.Delete(My.Application.Info.DirectoryPath & "\NFCe\cabecMsg.xml")
        If File.Exists(My.Application.Info.DirectoryPath & "\NFCe\consReciNFe.xml") Then File.Delete(My.Application.Info.DirectoryPath & "\NFCe\consReciNFe.xml")


        If Not Directory.Exists(My.Application.Info.DirectoryPath & "\NFCe\Assinadas") Then Directory.CreateDirectory(My.Application.Info.DirectoryPath & "\NFCe\Assinadas")
        If Not Directory.Exists(My.Application.Info.DirectoryPath & "\NFCe\Canceladas") Then Directory.CreateDirectory(My.Application.Info.DirectoryPath & "\NFCe\Canceladas")
        If Not Directory.Exists(My.Application.Info.DirectoryPath & "\NFCe\Distribuicao") Then Directory.CreateDirectory(My.Application.Info.DirectoryPath & "\NFCe\Distribuicao")
        If Not Directory.Exists(My.Application.Info.DirectoryPath & "\NFCe\Enviadas") Then Directory.CreateDirectory(My.Application.Info.DirectoryPath & "\NFCe\Enviadas")
        If Not Directory.Exists(My.Application.Info.DirectoryPath & "\NFCe\Geradas") Then Directory.CreateDirectory(My.Application.Info.DirectoryPath & "\NFCe\Geradas")
        If Not Directory.Exists(My.Application.Info.DirectoryPath & "\NFCe\Inutilizadas") Then Directory.CreateDirectory(My.Application.Info.DirectoryPath & "\NFCe\Inutilizadas")
        If Not Directory.Exists(My.Application.Info.DirectoryPath & "\NFCe\Lotes") Then Directory.CreateDirectory(My.Application.Info.DirectoryPath & "\NFCe\Lotes")
        If Not Directory.Exists(My.Application.Info.DirectoryPath & "\NFCe\Validacao") Then Directory.CreateDirectory(My.Application.Info.DirectoryPath & "\NFCe\Validacao")
        If Not Directory.Exists(My.Application.Info.DirectoryPath & "\NFCe\Schemas") Then Directory.CreateDirectory(My.Application.Info.DirectoryPath & "\NFCe\Schemas")

        If Not Directory.Exists(My.Application.Info.DirectoryPath & "\NFCe\Imagens") Then Directory.CreateDirectory(My.Application.Info.DirectoryPath & "\NFCe\Imagens")

    End Sub


    '''<param name="condicao">True/False</param>
    '''<returns>void</returns>
    Public Function setPequenasEmpresas(Optional ByVal condicao As Boolean = Nothing)
        ' Writes the shared Variaveis flag, not the pequenasEmpresas field of this class.
        Variaveis.pequenasEmpresas = condicao
    End Function


    '''<param name="condicao">True/False</param>
    '''<returns>void</returns>
    Public Function setManifestoDestinatario(Optional ByVal condicao As Boolean = Nothing)
        Variaveis.manifestoDestinatario = condicao
    End Function


    ''' <summary>
    ''' Returns the recorded validation failure text, where an empty string means the request is
    ''' ready. Any exception is turned into a message and stored in Falha_Validacoes_XML as well.
    ''' </summary>
    Public Function Validar(Optional XmlContingencia As Boolean = False) As String

        Try
            Tipo_Servico = Operacao

            If Not Variaveis.Somente_Gerar_XML AndAlso Variaveis.Certificado_Digital.Handle = 0 Then Return False

            If Tipo_Servico = Tipos.TServico.Status_do_Servico Then Executar_WS = consStatServ
            If Tipo_Servico = Tipos.TServico.Enviar Then Executar_WS = enviNFe
            ' Events and cancellations share the envEvento request.
            If (Tipo_Servico = Tipos.TServico.Evento Or Tipo_Servico = Tipos.TServico.Cancelar) Then Executar_WS = envEvento
            If Tipo_Servico = Tipos.TServico.ConsultarSit Then Executar_WS = consSitNFe
            If Tipo_Servico = Tipos.TServico.ConsultarRec Then Executar_WS = consReciNFe
            If Tipo_Servico = Tipos.TServico.Inutilizar Then Executar_WS = inutNFe
            If Tipo_Servico = Tipos.TServico.Download Then Executar_WS = downloadNFe

            ' If Operacao matches none of the services above, Executar_WS keeps whatever it held
            ' before.
            XML_Enviar = New Serializar(Util).Serializar_Objeto(Executar_WS)

            ' When only the XML is wanted, signing is skipped and XML_Enviar stays unsigned.
            If Not Variaveis.Somente_Gerar_XML Then
                Dim Retorno_XML As String = ""
                ' The first signing also fills Retorno_XML, which the NFC-e step below needs to
                ' build its extra group. The document is then signed again with the other flag
                ' after that group is inserted.
                Util.Assinar(XML_Enviar, True, Retorno_XML)

                ' Only an NFC-e being sent gets the infNFeSupl group, and only when
                ' ValidarInfNFeSuplNFCe accepts the note's environment.
                If Tipo_Servico = Tipos.TServico.Enviar AndAlso enviNFe.NFe.infNFe.ide.modelo = Tipos.TModelo_Sintegra.NFCe Then
                    If Util.ValidarInfNFeSuplNFCe(enviNFe.NFe.infNFe.ide.tpAmb) Then XML_Enviar = Util.InserirGrupoInfNFeSuplNFCe(XML_Enviar, Retorno_XML, enviNFe, VersaoNFe, XmlContingencia)
                End If
                Util.Assinar(XML_Enviar, False)
            End If

        Catch ex As Exception
            Util.Validacoes.Falha_Validacoes_XML = "FALHA AO VALIDAR NF-e" & vbCrLf & "Descrição da Falha: " & ex.Message
            Return Util.Validacoes.Falha_Validacoes_XML
        End Try

        Return Util.Validacoes.Falha_Validacoes_XML
    End Function

    ''' <summary>
    ''' Returns False without contacting the service when validation fails. True only means the call
    ''' and reply assembly ran, since consStatServ, for one, records its exceptions in Validacoes
    ''' instead of throwing.
    ''' </summary>
    Public Function Executar() As Boolean
        ' Validar runs only while XML_Enviar is still Nothing; a document built earlier is sent as
        ' it is.
        If (XML_Enviar Is Nothing) AndAlso Validar() <> "" Then Return False
        ' Rechecked because a document built by an earlier Validar may still carry a failure.
        If Util.Validacoes.Falha_Validacoes_XML <> "" Then Return False
        Executar_WS.Executar(XML_Enviar)

        ' Each service keeps its results in its own shared Util, so this Util is swapped for it
        ' before the reply is read.
        If Tipo_Servico = Tipos.TServico.Status_do_Servico Then Util = consStatServ.Util
        If Tipo_Servico = Tipos.TServico.Enviar Then Util = enviNFe.Util
        If (Tipo_Servico = Tipos.TServico.Evento Or Tipo_Servico = Tipos.TServico.Cancelar) Then Util = envEvento.Util
        If Tipo_Servico = Tipos.TServico.ConsultarSit Then Util = consSitNFe.Util
        If Tipo_Servico = Tipos.TServico.ConsultarRec Then Util = consReciNFe.Util
        If Tipo_Servico = Tipos.TServico.Inutilizar Then Util = inutNFe.Util
        If Tipo_Servico = Tipos.TServico.Download Then Util = downloadNFe.Util

        ' Each service decides how to merge XML_Enviar with the reply; consStatServ, for example,
        ' does so only after a success.
        Executar_WS.Montar_XML(XML_Enviar, Util.Validacoes.Xml_Retorno, Util)
        Return True

    End Function


End Class

Public Class Validacoes

    Public _Falha_Excessoes As New List(Of Exception)
    Public Property Falha_Excessoes() As List(Of Exception)
        Get
            Return _Falha_Excessoes
        End Get
        Set(ByVal value As List(Of Exception))
            ' Setting the list rebuilds Falha_Mensagem with the newest entry first. For messages A
            ' then B, the text becomes B, newline, A, newline. Items added through the getter
            ' leave Falha_Mensagem unchanged.
            _Falha_Excessoes = value
            Me.Falha_Mensagem = ""
            For i = 0 To value.Count - 1
                Me.Falha_Mensagem = value.Item(i).Message & vbNewLine & Me.Falha_Mensagem
            Next
        End Set
    End Property

    Public Falha_Validacoes_XML As String = ""
    Public Falha_Mensagem As String = ""
    Public Sucesso_Solicitacao As Boolean = False
    Public Dados_Retorno_Solicitacao

    Public Retorno_Solicitacao As New Retorno_Solicitacao

    Public Retorno_Protocolo As New Retorno_Protocolo

    Public Xml_Retorno

End Class
