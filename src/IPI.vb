Imports System.Xml.Serialization

''' <summary>
''' Dados de entrada do IPI. CST e cEnq valem "" como em PIS_Dados; os demais ficam Nothing,
''' e um campo não informado não é escrito.
''' </summary>
Public Class IPI_Dados
    Public CNPJProd As String = Nothing
    Public cSelo As String = Nothing
    Public qSelo As String = Nothing
    Public cEnq As String = ""
    Public CST As String = ""
    Public vBC As String = Nothing
    Public pIPI As String = Nothing
    Public qUnid As String = Nothing
    Public vUnid As String = Nothing
    Public vIPI As String = Nothing
End Class

''' <summary>
''' TAG: IPI - Grupo IPI. New(IPI_Dados) escolhe IPITrib ou IPINT pelo CST.
''' </summary>
<XmlRoot("IPI", DataType:="String", IsNullable:=False, [Namespace]:="http://www.portalfiscal.inf.br/nfe")> _
<Serializable()> Public Class IPI
    Private Gerar_IPI As Gerar_IPI
    Sub New()
    End Sub
    Sub New(ByVal _IPI_Dados As IPI_Dados)
        Gerar_IPI = Nothing
        With _IPI_Dados
            Me.CNPJProd = .CNPJProd
            Me.cSelo = .cSelo
            Me.qSelo = .qSelo
            Me.cEnq = .cEnq
        End With
        Select Case _IPI_Dados.CST
            Case "00", "49", "50", "99" ' IPITrib
                Gerar_IPI = New IPITrib
            Case "01", "02", "03", "04", "05", "51", "52", "53", "54", "55" ' IPINT
                Gerar_IPI = New IPINT
        End Select
        If Not Gerar_IPI Is Nothing Then
            Gerar_IPI.Executar(_IPI_Dados, Me)
        End If
    End Sub
    <XmlElement(ElementName:="CNPJProd", Order:=1)> Public CNPJProd As String
    <XmlElement(ElementName:="cSelo", Order:=2)> Public cSelo As String
    <XmlElement(ElementName:="qSelo", Order:=3)> Public qSelo As String
    <XmlElement(ElementName:="cEnq", Order:=4)> Public cEnq As String
    <XmlElement(ElementName:="IPITrib", Order:=5)> Public IPITrib As IPITrib
    <XmlElement(ElementName:="IPINT", Order:=6)> Public IPINT As IPINT
End Class

''' <summary>
''' Grupo tributado (CST 00, 49, 50 e 99): base e alíquota, ou quantidade e valor por unidade.
''' </summary>
<XmlRoot("IPITrib", DataType:="String", IsNullable:=False, [Namespace]:="http://www.portalfiscal.inf.br/nfe")> _
<Serializable()> Public Class IPITrib
    Inherits Gerar_IPI
    Public Overrides Sub Executar(ByVal _IPI_Dados As IPI_Dados, ByVal Objeto As Object)
        With _IPI_Dados
            Me.CST = .CST
            Me.vBC = .vBC
            Me.pIPI = .pIPI
            Me.qUnid = .qUnid
            Me.vUnid = .vUnid
            Me.vIPI = .vIPI
        End With
        Objeto.IPITrib = Me
    End Sub
    <XmlElement(ElementName:="CST", Order:=1)> Public CST As String
    <XmlElement(ElementName:="vBC", Order:=2)> Public vBC As String
    <XmlElement(ElementName:="pIPI", Order:=3)> Public pIPI As String
    <XmlElement(ElementName:="qUnid", Order:=4)> Public qUnid As String
    <XmlElement(ElementName:="vUnid", Order:=5)> Public vUnid As String
    <XmlElement(ElementName:="vIPI", Order:=6)> Public vIPI As String
End Class

''' <summary>
''' Grupo não tributado (CST 01 a 05 e 51 a 55): só o CST.
''' </summary>
<XmlRoot("IPINT", DataType:="String", IsNullable:=False, [Namespace]:="http://www.portalfiscal.inf.br/nfe")> _
<Serializable()> Public Class IPINT
    Inherits Gerar_IPI
    Public Overrides Sub Executar(ByVal _IPI_Dados As IPI_Dados, ByVal Objeto As Object)
        Me.CST = _IPI_Dados.CST
        Objeto.IPINT = Me
    End Sub
    <XmlElement(ElementName:="CST", Order:=1)> Public CST As String
End Class
