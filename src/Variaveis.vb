''' <summary>
''' Configuração compartilhada da biblioteca: preenchida por prineTor.New(Inicializacao),
''' setPequenasEmpresas, setManifestoDestinatario, ide e consStatServ, e lida pelas classes de
''' requisição e por Util.
''' </summary>
Public Module Variaveis
    Public modSintegra As Tipos.TModelo_Sintegra
    Public Certificado_Digital As X509Certificate2
    Public UF As String = ""
    Public tpAmb As Tipos.TAmbiente
    Public Somente_Gerar_XML As Boolean = False
    Public token As String = ""
    Public idToken As String = ""
    Public pequenasEmpresas As Boolean = False
    Public manifestoDestinatario As Boolean = False
    ''' <summary>Texto do andamento do processamento.</summary>
    Public sProcessamento As String = ""
    ''' <summary>Escritos por Util.Gerar_Chave_NFe e lidos por Util.InserirGrupoInfNFeSuplNFCe.</summary>
    Public nChave_NFe As String = ""
    Public dataEmissao As String = ""
    Public valorTotal As String = ""
End Module
