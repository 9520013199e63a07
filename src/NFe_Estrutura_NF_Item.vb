' Builds the PIS element of an invoice item by picking one of five group classes from a CST code
' and copying input values into it. A caller fills a PIS_Dados and passes it to the PIS
' constructor. The Select Case there creates PISAliq, PISQtde, PISNT, PISOutr or PISST, and that
' group's Executar copies its own subset of the values, then stores itself in the same-named field
' of the PIS object. Only one group field is set, so the serializer writes a single child group
' under PIS. The file also declares abstract builder bases for IPI and DI, a DI input holder, and
' the serializable ISSQN and exporta groups.
Option Explicit On
Option Compare Binary

Imports System.Xml
Imports System.Xml.Serialization

<XmlRoot("PISAliq", DataType:="String", IsNullable:=False, [Namespace]:="http://www.portalfiscal.inf.br/nfe")> _
<Serializable()> Public Class PISAliq
    Inherits Gerar_PIS
    Shared Gerar_PIS As Gerar_PIS
    ''' <summary>
    ''' Copies the four values this group writes and ignores qBCProd and vAliqProd in the input.
    ''' PIS_Dados fields start as empty strings, so an input value the caller never set is written
    ''' as an empty element rather than left out.
    ''' </summary>
    Public Overrides Sub Executar(ByVal _PIS_Dados As PIS_Dados, ByVal Objeto As Object)
        With _PIS_Dados
            Me.CST = .CST
            Me.vBC = .vBC
            Me.pPIS = .pPIS
            Me.vPIS = .vPIS
        End With
        ' Objeto is typed Object and this file does not turn on Option Strict, so the assignment
        ' is bound at run time. The object passed must have a writable PISAliq member, or a
        ' MissingMemberException is thrown. PIS passes itself here.
        Objeto.PISAliq = Me
    End Sub
    <XmlElement(ElementName:="CST", Order:=1)> Public CST As String
    <XmlElement(ElementName:="vBC", Order:=2)> Public vBC As String
    <XmlElement(ElementName:="pPIS", Order:=3)> Public pPIS As String
    <XmlElement(ElementName:="vPIS", Order:=4)> Public vPIS As String
End Class
''' <summary>
''' Common base that lets PIS hold any of the five groups in one field and call Executar without
''' knowing which one it has. Each override copies from the input and then attaches itself to
''' Objeto.
''' </summary>
Public MustInherit Class Gerar_PIS
    Public MustOverride Sub Executar(ByVal _PIS_Dados As PIS_Dados, ByVal Objeto As Object)
End Class
''' <summary>
''' One flat input that holds every value any group reads; each group copies only its own subset.
''' Fields start as empty strings, not Nothing.
''' </summary>
Public Class PIS_Dados
    Public CST As String = ""
    Public vBC As String = ""
    Public pPIS As String = ""
    Public vPIS As String = ""
    Public qBCProd As String = ""
    Public vAliqProd As String = ""
End Class
<XmlRoot("PIS", DataType:="String", IsNullable:=False, [Namespace]:="http://www.portalfiscal.inf.br/nfe")> _
<Serializable()> Public Class PIS
    ''' <summary>
    ''' Private, so the serializer skips it. It only holds the chosen group during construction; the
    ''' group reaches the XML through the public field that Executar sets.
    ''' </summary>
    Private Gerar_PIS As Gerar_PIS
    ''' <summary>
    ''' XmlSerializer needs a parameterless constructor to create the type. It leaves all five group
    ''' fields Nothing.
    ''' </summary>
    Sub New()
    End Sub
    Sub New(ByVal _PIS_Dados As PIS_Dados)
        ' An unmatched CST leaves the field Nothing, so no group is attached to this instance.
        Gerar_PIS = Nothing
        ' Matching is an exact string comparison, so "1" or " 01" selects no group. Example: CST
        ' "03" creates PISQtde, whose Executar then sets this instance's PISQtde field.
        Select Case _PIS_Dados.CST
            Case "01", "02" ' PISAliq
                Gerar_PIS = New PISAliq
            Case "03" ' PISQtde
                Gerar_PIS = New PISQtde
            Case "04", "05", "06", "07", "08", "09" ' PISNT
                Gerar_PIS = New PISNT
            Case "49", "50", "51", "52", "53", "54", "55", "56", "60", "61", "62", "63", "64", "65", "66", "67", "68", "69", "70", "71", "72", "73", "74", "75", "98", "99" ' PISOutr
                Gerar_PIS = New PISOutr
            Case "00" ' PISST
                Gerar_PIS = New PISST
        End Select
        If Not Gerar_PIS Is Nothing Then
            Gerar_PIS.Executar(_PIS_Dados, Me)
        End If
    End Sub
    ''' <summary>
    ''' Group fields left Nothing are omitted by the serializer, so the output has at most one of
    ''' these five elements.
    ''' </summary>
    <XmlElement(ElementName:="PISAliq", Order:=1)> Public PISAliq As PISAliq
    <XmlElement(ElementName:="PISQtde", Order:=2)> Public PISQtde As PISQtde
    <XmlElement(ElementName:="PISNT", Order:=3)> Public PISNT As PISNT
    <XmlElement(ElementName:="PISOutr", Order:=4)> Public PISOutr As PISOutr
    <XmlElement(ElementName:="PISST", Order:=5)> Public PISST As PISST
End Class
<XmlRoot("PISQtde", DataType:="String", IsNullable:=False, [Namespace]:="http://www.portalfiscal.inf.br/nfe")> _
<Serializable()> Public Class PISQtde
    Inherits Gerar_PIS
    Shared Gerar_PIS As Gerar_PIS
    ''' <summary>
    ''' Copies CST, qBCProd, vAliqProd and vPIS; vBC and pPIS in the input are ignored.
    ''' </summary>
    Public Overrides Sub Executar(ByVal _PIS_Dados As PIS_Dados, ByVal Objeto As Object)
        With _PIS_Dados
            Me.CST = .CST
            Me.qBCProd = .qBCProd
            Me.vAliqProd = .vAliqProd
            Me.vPIS = .vPIS
        End With
        Objeto.PISQtde = Me
    End Sub
    <XmlElement(ElementName:="CST", Order:=1)> Public CST As String
    <XmlElement(ElementName:="qBCProd", Order:=2)> Public qBCProd As String
    <XmlElement(ElementName:="vAliqProd", Order:=3)> Public vAliqProd As String
    <XmlElement(ElementName:="vPIS", Order:=4)> Public vPIS As String
End Class
<XmlRoot("PISNT", DataType:="String", IsNullable:=False, [Namespace]:="http://www.portalfiscal.inf.br/nfe")> _
<Serializable()> Public Class PISNT
    Inherits Gerar_PIS
    Shared Gerar_PIS As Gerar_PIS
    ''' <summary>
    ''' Only CST is copied and every value field in the input is ignored, so this group is written
    ''' with the CST element alone.
    ''' </summary>
    Public Overrides Sub Executar(ByVal _PIS_Dados As PIS_Dados, ByVal Objeto As Object)
        With _PIS_Dados
            Me.CST = .CST
        End With
        Objeto.PISNT = Me
    End Sub
    <XmlElement(ElementName:="CST", Order:=1)> Public CST As String
End Class
<XmlRoot("PISOutr", DataType:="String", IsNullable:=False, [Namespace]:="http://www.portalfiscal.inf.br/nfe")> _
<Serializable()> Public Class PISOutr
    Inherits Gerar_PIS
    Shared Gerar_PIS As Gerar_PIS
    ''' <summary>
    ''' Only the pair the caller filled is copied: qBCProd and vAliqProd when qBCProd is given,
    ''' else vBC and pPIS. The other pair stays Nothing and is left out of the output.
    ''' </summary>
    Public Overrides Sub Executar(ByVal _PIS_Dados As PIS_Dados, ByVal Objeto As Object)
        With _PIS_Dados
            Me.CST = .CST
            ' VB string comparison treats Nothing as equal to "", so both a Nothing and an empty
            ' qBCProd take the vBC/pPIS branch. Example: qBCProd "10.0000" with vAliqProd "0.5000"
            ' copies those two, and vBC and pPIS stay Nothing.
            If .qBCProd <> "" Then
                Me.qBCProd = .qBCProd
                Me.vAliqProd = .vAliqProd
            Else
                Me.vBC = .vBC
                Me.pPIS = .pPIS
            End If
            ' vPIS is copied in both branches.
            Me.vPIS = .vPIS
        End With
        Objeto.PISOutr = Me
    End Sub
    <XmlElement(ElementName:="CST", Order:=1)> Public CST As String
    <XmlElement(ElementName:="vBC", Order:=2)> Public vBC As String
    <XmlElement(ElementName:="pPIS", Order:=3)> Public pPIS As String
    <XmlElement(ElementName:="qBCProd", Order:=4)> Public qBCProd As String
    <XmlElement(ElementName:="vAliqProd", Order:=5)> Public vAliqProd As String
    <XmlElement(ElementName:="vPIS", Order:=6)> Public vPIS As String
End Class
<XmlRoot("PISST", DataType:="String", IsNullable:=False, [Namespace]:="http://www.portalfiscal.inf.br/nfe")> _
<Serializable()> Public Class PISST
    Inherits Gerar_PIS
    Shared Gerar_PIS As Gerar_PIS
    ''' <summary>
    ''' No CST element in this group. Only the pair the caller filled is copied, as in PISOutr,
    ''' with vPIS.
    ''' </summary>
    Public Overrides Sub Executar(ByVal _PIS_Dados As PIS_Dados, ByVal Objeto As Object)
        With _PIS_Dados
            If .qBCProd <> "" Then
                Me.qBCProd = .qBCProd
                Me.vAliqProd = .vAliqProd
            Else
                Me.vBC = .vBC
                Me.pPIS = .pPIS
            End If
            Me.vPIS = .vPIS
        End With
        ' Bound at run time like the other groups, so Objeto needs a PISST member.
        Objeto.PISST = Me
    End Sub
    <XmlElement(ElementName:="vBC", Order:=1)> Public vBC As String
    <XmlElement(ElementName:="pPIS", Order:=2)> Public pPIS As String
    <XmlElement(ElementName:="qBCProd", Order:=3)> Public qBCProd As String
    <XmlElement(ElementName:="vAliqProd", Order:=4)> Public vAliqProd As String
    <XmlElement(ElementName:="vPIS", Order:=5)> Public vPIS As String
End Class
''' <summary>
''' Same shape as Gerar_PIS: an override takes an IPI_Dados input and a target object.
''' </summary>
Public MustInherit Class Gerar_IPI
    Public MustOverride Sub Executar(ByVal _IPI_Dados As IPI_Dados, ByVal Objeto As Object)
End Class
''' <summary>
''' Unlike the other bases, Executar here takes only the input and no target object, so an override
''' has nothing passed in to attach itself to.
''' </summary>
Public MustInherit Class Gerar_DI
    Public MustOverride Sub Executar(ByVal _DI_Dados As DI_Dados)
End Class
''' <summary>
''' All fields start as empty strings, and this type carries no XML attributes.
''' </summary>
Public Class DI_Dados
    Public nDI As String = ""
    Public dDI As String = ""
    Public xLocDesemb As String = ""
    Public UFDesemb As String = ""
    Public dDesemb As String = ""
    Public tpViaTransp As String = ""
    Public vAFRMM As String = ""
    Public tpIntermedio As String = ""
    Public CNPJ As String = ""
    Public UFTerceiro As String = ""
    Public cExportador As String = ""
    Public nAdicao As String = ""
    Public nSeqAdicC As String = ""
    Public cFabricante As String = ""
    Public vDescDI As String = ""
    Public nDraw As String = ""
    Public xPed As String = ""
    Public nItemPed As String = ""
End Class
<XmlRoot("ISSQN", DataType:="String", IsNullable:=False, [Namespace]:="http://www.portalfiscal.inf.br/nfe")> _
<Serializable()> Public Class ISSQN
    ''' <summary>
    ''' Fields here start as Nothing, so any left unset are omitted from the output. Values copied
    ''' from the Dados classes instead default to empty elements.
    ''' </summary>
    <XmlElement(ElementName:="vBC", Order:=1)> Public vBC As String = Nothing
    <XmlElement(ElementName:="vAliq", Order:=2)> Public vAliq As String = Nothing
    <XmlElement(ElementName:="vISSQN", Order:=3)> Public vISSQN As String = Nothing
    <XmlElement(ElementName:="cMunFG", Order:=4)> Public cMunFG As String = Nothing
    <XmlElement(ElementName:="cListServ", Order:=5)> Public cListServ As String = Nothing
    <XmlElement(ElementName:="cSitTrib", Order:=6)> Public cSitTrib As String = Nothing
    <XmlElement(ElementName:="indISS", Order:=7)> Public indISS As String = Nothing
    <XmlElement(ElementName:="indIncentivo", Order:=8)> Public indIncentivo As String = Nothing
End Class
<XmlRoot("exporta", DataType:="String", IsNullable:=False, [Namespace]:="http://www.portalfiscal.inf.br/nfe")> _
<Serializable()> Public Class exporta
    ''' <summary>
    ''' Each field defaults to Nothing and is omitted when unset.
    ''' </summary>
    <XmlElement(ElementName:="UFSaidaPais", Order:=1)> Public UFSaidaPais As String = Nothing
    <XmlElement(ElementName:="xLocExporta", Order:=2)> Public xLocExporta As String = Nothing
    <XmlElement(ElementName:="xLocDespacho", Order:=3)> Public xLocDespacho As String = Nothing
End Class
