''' <summary>
''' Flat holder of every ICMS value as text, shared by the ICMS group classes. Each group's Executar
''' reads only the fields its element has and skips those that are Nothing. All strings default to
''' Nothing, so a field left unset is omitted from the group XML.
''' </summary>
Public Class ICMS_Dados

    Public orig As String = Nothing
    Public CST As String = Nothing
    Public modBC As String = Nothing
    Public vBC As String = Nothing
    Public pICMS As String = Nothing
    Public vICMS As String = Nothing
    Public modBCST As String = Nothing
    Public pMVAST As String = Nothing
    Public pRedBCST As String = Nothing
    Public vBCST As String = Nothing
    Public pICMSST As String = Nothing
    Public vICMSST As String = Nothing
    Public pRedBC As String = Nothing
    Public vICMSDeson As String = Nothing
    Public motDesICMS As String = Nothing
    Public vICMSOp As String = Nothing
    Public pDif As String = Nothing
    Public vICMSDif As String = Nothing
    ''' <summary>
    ''' CSOSN, pCredSN and vCredICMSSN are read by none of the ICMS10 to ICMS70 classes.
    ''' </summary>
    Public CSOSN As String = Nothing
    Public pCredSN As String = Nothing
    Public vCredICMSSN As String = Nothing
    Public vBCSTRet As String = Nothing
    Public vICMSSTRet As String = Nothing
    Public vBCFCP As String = Nothing
    Public pFCP As String = Nothing
    Public vFCP As String = Nothing
    Public vBCFCPST As String = Nothing
    Public pFCPST As String = Nothing
    Public vFCPST As String = Nothing

    Public pST As String = Nothing
    Public vBCFCPSTRet As String = Nothing
    Public pFCPSTRet As String = Nothing
    Public vFCPSTRet As String = Nothing

    ''' <summary>
    ''' Boolean flags that default to True and False. None of the group Executar methods reads them.
    ''' </summary>
    Public gerarICMS As Boolean = True
    Public calcularSituacaoTributaria As Boolean = False

    Public pRedBCEfet As String = Nothing
    Public vBCEfet As String = Nothing
    Public pICMSEfet As String = Nothing
    Public vICMSEfet As String = Nothing

    Public vICMSSubstituto As String = Nothing

    Public adRemICMSRet As String = Nothing
    Public vICMSMonoRet As String = Nothing
    Public qBCMonoRet As String = Nothing

End Class
