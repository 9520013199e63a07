Imports System.Xml
Imports System.Xml.Serialization

''' <summary>
''' Tributação monofásica sobre combustíveis cobrada anteriormente
''' </summary>
<Serializable(), XmlRoot("ICMS61", DataType:="String", IsNullable:=False, Namespace:="http://www.portalfiscal.inf.br/nfe")> _
Public Class ICMS61
    Inherits Gerar_ICMS
    ''' <summary>
    ''' Origem da mercadoria
    ''' </summary>
    ''' <remarks>0=Nacional;
    ''' 1=Estrangeira - Importação direta;
    ''' 2=Estrangeira - Adquirida no mercado interno
    ''' </remarks>
    <XmlElement(ElementName:="orig", Order:=1)> _
    Public orig As String = Nothing

    ''' <summary>
    ''' Informar CST 61
    ''' </summary>
    ''' <remarks>"61"=Tributação monofásica sobre combustíveis cobrada anteriormente - ST - Substituição Tributária</remarks>
    <XmlElement(ElementName:="CST", Order:=2)> _
    Public CST As String = Nothing

    ''' <summary>
    ''' Quantidade vendida
    ''' </summary>
    <XmlElement(ElementName:="qBCMonoRet", Order:=3)> _
    Public qBCMonoRet As String = Nothing

    ''' <summary>
    ''' Alíquota ad rem do ICMS Monofásico Retido Anteriormente
    ''' </summary>
    <XmlElement(ElementName:="adRemICMSRet", Order:=4)> _
    Public adRemICMSRet As String = Nothing

    ''' <summary>
    ''' Valor do ICMS Monofásico Retido Anteriormente
    ''' </summary>
    <XmlElement(ElementName:="vICMSMonoRet", Order:=5)> _
    Public vICMSMonoRet As String = Nothing

    Shared Gerar_ICMS As Gerar_ICMS


    ''' <summary>
    ''' Preenchimento do Grupo ICMS = 61
    ''' </summary>
    Public Overrides Sub Executar(_ICMS_Dados As ICMS_Dados, ByVal Objeto As Object)
        ' Each field is copied only when it is not Nothing. A missing input leaves the element
        ' Nothing, and XmlSerializer omits it; an empty string is still copied.
        If _ICMS_Dados.orig IsNot Nothing Then
            Me.orig = _ICMS_Dados.orig
        End If
        If _ICMS_Dados.CST IsNot Nothing Then
            Me.CST = _ICMS_Dados.CST
        End If
        ' The copy order differs from the XML order. Only the Order attributes fix the element
        ' sequence in the output.
        If _ICMS_Dados.adRemICMSRet IsNot Nothing Then
            Me.adRemICMSRet = _ICMS_Dados.adRemICMSRet
        End If
        ' vICMSMonoRet is copied, not computed. For an ad rem rate it is quantity times rate:
        ' for example, qBCMonoRet 100.0000 at adRemICMSRet 1.2200 gives 122.00.
        If _ICMS_Dados.vICMSMonoRet IsNot Nothing Then
            Me.vICMSMonoRet = _ICMS_Dados.vICMSMonoRet
        End If
        If _ICMS_Dados.qBCMonoRet IsNot Nothing Then
            Me.qBCMonoRet = _ICMS_Dados.qBCMonoRet
        End If
        ' Late-bound: fills the ICMS61 field of the parent passed as Objeto.
        Objeto.ICMS61 = Me
    End Sub


End Class
