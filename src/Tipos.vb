' Collects the code lists used by the serialized nfe classes as enums nested in Tipos. For members
' with XmlEnumAttribute, XmlSerializer writes the attribute text rather than the member name, so
' the XML value comes from the attribute and can differ from the numeric value. Description
' attributes, from the System.ComponentModel import, carry readable text for reflection and do not
' change the XML. Enums without XmlEnumAttribute serialize as their member names.
Imports System.ComponentModel
Public Class Tipos
    ''' <summary>
    ''' Numeric values match the XML text, so casting the integer 2 gives Homologacao, which is
    ''' written as "2".
    ''' </summary>
    Enum TAmbiente
        <Xml.Serialization.XmlEnumAttribute("1")> Producao = 1
        <Xml.Serialization.XmlEnumAttribute("2")> Homologacao = 2
    End Enum
    ''' <summary>
    ''' This enum has no XmlEnumAttribute and uses implicit values from Status_do_Servico = 0 to
    ''' Evento = 9.
    ''' Inserting a member shifts every later number.
    ''' </summary>
    Enum TServico
        Status_do_Servico
        Enviar
        Cancelar
        ConsultarSit
        ConsultarRec
        Inutilizar
        Download
        Manifestar
        Carta_Correcao
        Evento
    End Enum   
    Enum TidDest
        <Xml.Serialization.XmlEnumAttribute("1")> Operacao_interna = 1
        <Xml.Serialization.XmlEnumAttribute("2")> Operacao_interestadual = 2
        <Xml.Serialization.XmlEnumAttribute("3")> Operacao_com_exterior = 3
    End Enum
    ''' <summary>
    ''' The codes skip from 2 to 9, so an integer such as 5 cast to this type matches no member and
    ''' cannot be written by XmlSerializer.
    ''' </summary>
    Enum TindIEDest
        <Xml.Serialization.XmlEnumAttribute("1")> Contribuinte_ICMS = 1
        <Xml.Serialization.XmlEnumAttribute("2")> Contribuinte_Isento = 2
        <Xml.Serialization.XmlEnumAttribute("9")> Nao_Contribuinte = 9
    End Enum
    ''' <summary>
    ''' Sim writes "1" (synchronous processing) and Nao writes "0", as indSinc in the layout.
    ''' </summary>
    Enum TindSinc
        ''' <summary>
        ''' Implicit numbering makes Sim 0 and Nao 1, the reverse of their XML text, so
        ''' CInt(TindSinc.Sim) is 0 although "1" is serialized.
        ''' </summary>
        <Xml.Serialization.XmlEnumAttribute("1")> Sim
        <Xml.Serialization.XmlEnumAttribute("0")> Nao
    End Enum
    ''' <summary>
    ''' Besides 0, 1, 2 and 9, this enum also has members 3 and 4, and each number equals its XML
    ''' text.
    ''' </summary>
    Enum TmodFrete
        <Xml.Serialization.XmlEnumAttribute("0")> Por_Conta_Emitente = 0
        <Xml.Serialization.XmlEnumAttribute("1")> Por_Conta_Destinatario = 1
        <Xml.Serialization.XmlEnumAttribute("2")> Por_Conta_Terceiros = 2
        <Xml.Serialization.XmlEnumAttribute("3")> Proprio_Conta_Emitente = 3
        <Xml.Serialization.XmlEnumAttribute("4")> Proprio_Conta_Destinatario = 4
        <Xml.Serialization.XmlEnumAttribute("9")> Sem_Frete = 9
    End Enum
    ''' <summary>
    ''' Both attributes repeat the member name, so the serialized text and the Description agree.
    ''' Numeric values are implicit, from 0 for retEnviNFe to 7 for retDistDFeInt.
    ''' </summary>
    Enum TRetornos
        <Description("retEnviNFe"), Xml.Serialization.XmlEnumAttribute("retEnviNFe")> retEnviNFe
        <Description("retEnvEvento"), Xml.Serialization.XmlEnumAttribute("retEnvEvento")> retEnvEvento
        <Description("retConsReciNFe"), Xml.Serialization.XmlEnumAttribute("retConsReciNFe")> retConsReciNFe
        <Description("retConsSitNFe"), Xml.Serialization.XmlEnumAttribute("retConsSitNFe")> retConsSitNFe
        <Description("retInutNFe"), Xml.Serialization.XmlEnumAttribute("retInutNFe")> retInutNFe
        <Description("retDownloadNFe"), Xml.Serialization.XmlEnumAttribute("retDownloadNFe")> retDownloadNFe
        <Description("retConsStatServ"), Xml.Serialization.XmlEnumAttribute("retConsStatServ")> retConsStatServ
        <Description("retDistDFeInt"), Xml.Serialization.XmlEnumAttribute("retDistDFeInt")> retDistDFeInt
    End Enum
    ''' <summary>
    ''' Code 8 has no member, so an integer 8 cast to this type has no XML mapping, and
    ''' XmlSerializer raises an error when writing it.
    ''' </summary>
    Enum TtpEmis
        <Xml.Serialization.XmlEnumAttribute("1")> Emissao_Normal = 1
        <Xml.Serialization.XmlEnumAttribute("2")> Contingencia_FSIA = 2
        <Xml.Serialization.XmlEnumAttribute("3")> Contingencia_SCAN = 3
        <Xml.Serialization.XmlEnumAttribute("4")> Contingencia_DPEC = 4
        <Xml.Serialization.XmlEnumAttribute("5")> Contingencia_FSDA = 5
        <Xml.Serialization.XmlEnumAttribute("6")> Contingencia_SVCAN = 6
        <Xml.Serialization.XmlEnumAttribute("7")> Contingencia_SVCRS = 7
        <Xml.Serialization.XmlEnumAttribute("9")> Contingência_OFFLine_NFCe = 9
    End Enum
    ''' <summary>
    ''' Implicit numbering from 0 keeps each number equal to its XML text, 0 through 5; inserting a
    ''' member in the middle would break that match.
    ''' </summary>
    Enum TtpImp
        <Xml.Serialization.XmlEnumAttribute("0")> Sem_Geracao_DANFE
        <Xml.Serialization.XmlEnumAttribute("1")> DANFE_Normal_Retrato
        <Xml.Serialization.XmlEnumAttribute("2")> DANFE_Normal_Paisagem
        <Xml.Serialization.XmlEnumAttribute("3")> DANFE_Simplificado
        <Xml.Serialization.XmlEnumAttribute("4")> DANFE_NFCe
        <Xml.Serialization.XmlEnumAttribute("5")> DANFE_NFCe_em_mensagem_eletronica

    End Enum
    ''' <summary>
    ''' Entrada is 0 and Saída is 1 by implicit numbering, matching the text written.
    ''' </summary>
    Enum TtpNF
        <Xml.Serialization.XmlEnumAttribute("0")> Entrada
        <Xml.Serialization.XmlEnumAttribute("1")> Saída
    End Enum
    ''' <summary>
    ''' Numeric values equal the six-digit XML codes, so 210210 cast to this type is
    ''' CienciaOperacao. Only the four 2102xx members carry a Description.
    ''' </summary>
    Enum TtpEvento
        <Xml.Serialization.XmlEnumAttribute("110110")> Carta_Correcao = 110110
        <Xml.Serialization.XmlEnumAttribute("110111")> Cancelamento = 110111
        <Description("Confirmação da Operação"), Xml.Serialization.XmlEnumAttribute("210200")> ConfirmacaoOperacao = 210200
        <Description("Ciência da Operação"), Xml.Serialization.XmlEnumAttribute("210210")> CienciaOperacao = 210210
        <Description("Desconhecimento da Operação"), Xml.Serialization.XmlEnumAttribute("210220")> DesconhecimentoOperacao = 210220
        <Description("Operação não Realizada"), Xml.Serialization.XmlEnumAttribute("210240")> OperacaoNaoRealizada = 210240
    End Enum
    ''' <summary>
    ''' XmlEnumAttribute is needed here because the written text contains spaces, which member names
    ''' cannot.
    ''' </summary>
    Public Enum TdescEvento
        <Description("Carta de Correcao"), Xml.Serialization.XmlEnumAttribute("Carta de Correcao")> Carta_Correcao
        <Description("Cancelamento"), Xml.Serialization.XmlEnumAttribute("Cancelamento")> Cancelamento
    End Enum
    ''' <summary>
    ''' Numbers equal the two-digit codes written to XML, with gaps such as 18 to 20 and 30. The
    ''' member for 17 is named _TO because TO matches the VB keyword To, and VB names are
    ''' case-insensitive.
    ''' </summary>
    Enum TcUF
        <Xml.Serialization.XmlEnumAttribute("11")> RO = 11
        <Xml.Serialization.XmlEnumAttribute("12")> AC = 12
        <Xml.Serialization.XmlEnumAttribute("13")> AM = 13
        <Xml.Serialization.XmlEnumAttribute("14")> RR = 14
        <Xml.Serialization.XmlEnumAttribute("15")> PA = 15
        <Xml.Serialization.XmlEnumAttribute("16")> AP = 16
        <Xml.Serialization.XmlEnumAttribute("17")> _TO = 17
        <Xml.Serialization.XmlEnumAttribute("21")> MA = 21
        <Xml.Serialization.XmlEnumAttribute("22")> PI = 22
        <Xml.Serialization.XmlEnumAttribute("23")> CE = 23
        <Xml.Serialization.XmlEnumAttribute("24")> RN = 24
        <Xml.Serialization.XmlEnumAttribute("25")> PB = 25
        <Xml.Serialization.XmlEnumAttribute("26")> PE = 26
        <Xml.Serialization.XmlEnumAttribute("27")> AL = 27
        <Xml.Serialization.XmlEnumAttribute("28")> SE = 28
        <Xml.Serialization.XmlEnumAttribute("29")> BA = 29
        <Xml.Serialization.XmlEnumAttribute("31")> MG = 31
        <Xml.Serialization.XmlEnumAttribute("32")> ES = 32
        <Xml.Serialization.XmlEnumAttribute("33")> RJ = 33
        <Xml.Serialization.XmlEnumAttribute("35")> SP = 35
        <Xml.Serialization.XmlEnumAttribute("41")> PR = 41
        <Xml.Serialization.XmlEnumAttribute("42")> SC = 42
        <Xml.Serialization.XmlEnumAttribute("43")> RS = 43
        <Xml.Serialization.XmlEnumAttribute("50")> MS = 50
        <Xml.Serialization.XmlEnumAttribute("51")> MT = 51
        <Xml.Serialization.XmlEnumAttribute("52")> GO = 52
        <Xml.Serialization.XmlEnumAttribute("53")> DF = 53
    End Enum
    ''' <summary>
    ''' Only 55 and 65 are defined, each written as its own number.
    ''' </summary>
    Enum TModelo_Sintegra
        <Xml.Serialization.XmlEnumAttribute("55")> NFe = 55
        <Xml.Serialization.XmlEnumAttribute("65")> NFCe = 65
    End Enum
    ''' <summary>
    ''' Without XmlEnumAttribute, serializing writes the member name, not the number. Values run
    ''' from 128 to 140 with 129 to 134 absent, and the Description holds the readable text for each
    ''' code.
    ''' </summary>
    Public Enum TRetornoDownload
        <Description("Lote de Evento Processado")> LoteEventoProcessado = 128
        <Description("Evento registrado e vinculado a NF-e")> EventoRegistradoVinculadoNFe = 135
        <Description("Evento registrado, mas não vinculado a NF-e")> EventoRegistradoNaoVinculadoNFe = 136
        <Description("Nenhum documento localizado para o Destinatário")> NenhumDocumentoLocalizadoDestinatario = 137
        <Description("Documento localizado para o Destinatário")> DocumentoLocalizadoDestinatario = 138
        <Description("Pedido de Download processado")> PedidoDownloadProcessado = 139
        <Description("Download disponibilizado")> DownloadDisponibilizado = 140
    End Enum
End Class
