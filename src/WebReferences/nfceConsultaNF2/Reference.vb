Namespace nfceConsultaNF2

    <Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "4.8.3752.0"),  _
     Global.System.Diagnostics.DebuggerStepThroughAttribute(),  _
     Global.System.ComponentModel.DesignerCategoryAttribute("code"),  _
     Global.System.Web.Services.WebServiceBindingAttribute(Name:="NfeConsulta2Soap12", [Namespace]:="http://www.portalfiscal.inf.br/nfe/wsdl/NfeConsulta2")>  _
    Partial Public Class NfeConsulta2
        Inherits Global.System.Web.Services.Protocols.SoapHttpClientProtocol

        ''' <summary>
        ''' This is the header for nfeConsultaNF2 calls. While it is Nothing no header is written,
        ''' so a value with cUF and versaoDados must be assigned before a call for the header to
        ''' appear. Because the header is InOut, the value may be replaced by the header read from
        ''' the reply.
        ''' </summary>
        Public nfeCabecMsgValue As nfeCabecMsg

        Public Sub New()
            MyBase.New
            Me.SoapVersion = Global.System.Web.Services.Protocols.SoapProtocolVersion.Soap12
        End Sub

        ''' <summary>
        ''' The header attribute names the field above by string, so renaming that field breaks the
        ''' link. InOut means the header is written to the request and read back from the response.
        ''' The node argument is sent bare as nfeDadosMsg.
        ''' </summary>
        <Global.System.Web.Services.Protocols.SoapHeaderAttribute("nfeCabecMsgValue", Direction:=Global.System.Web.Services.Protocols.SoapHeaderDirection.InOut),  _
         Global.System.Web.Services.Protocols.SoapDocumentMethodAttribute("http://www.portalfiscal.inf.br/nfe/wsdl/NfeConsulta2/nfeConsultaNF2", Use:=Global.System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=Global.System.Web.Services.Protocols.SoapParameterStyle.Bare)>  _
        Public Function nfeConsultaNF2(<Global.System.Xml.Serialization.XmlElementAttribute([Namespace]:="http://www.portalfiscal.inf.br/nfe/wsdl/NfeConsulta2")> ByVal nfeDadosMsg As Global.System.Xml.XmlNode) As <Global.System.Xml.Serialization.XmlElementAttribute("nfeResultMsg", [Namespace]:="http://www.portalfiscal.inf.br/nfe/wsdl/NfeConsulta2")> Global.System.Xml.XmlNode
            ' Invoke takes the header from nfeCabecMsgValue and the body from the argument, then
            ' writes any reply header back into that field.
            Dim results() As Object = Me.Invoke("nfeConsultaNF2", New Object() {nfeDadosMsg})
            ' Nothing if the reply lacks nfeResultMsg.
            Return CType(results(0),Global.System.Xml.XmlNode)
        End Function
    End Class

    <Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "4.8.3752.0"),  _
     Global.System.SerializableAttribute(),  _
     Global.System.Diagnostics.DebuggerStepThroughAttribute(),  _
     Global.System.ComponentModel.DesignerCategoryAttribute("code"),  _
     Global.System.Xml.Serialization.XmlTypeAttribute([Namespace]:="http://www.portalfiscal.inf.br/nfe/wsdl/NfeConsulta2"),  _
     Global.System.Xml.Serialization.XmlRootAttribute([Namespace]:="http://www.portalfiscal.inf.br/nfe/wsdl/NfeConsulta2", IsNullable:=false)>  _
    Partial Public Class nfeCabecMsg
        Inherits Global.System.Web.Services.Protocols.SoapHeader

        ''' <summary>
        ''' Serialized as the cUF child element of the header. If left as Nothing it is omitted
        ''' rather than sent empty.
        ''' </summary>
        Private cUFField As String

        Private versaoDadosField As String

        ''' <summary>
        ''' Both properties use the header's own namespace, so their elements are qualified the same
        ''' way as the header root.
        ''' </summary>
        <Global.System.Xml.Serialization.XmlElementAttribute([Namespace]:="http://www.portalfiscal.inf.br/nfe/wsdl/NfeConsulta2")>  _
        Public Property cUF() As String
            Get
                Return Me.cUFField
            End Get
            Set
                Me.cUFField = value
            End Set
        End Property

        ''' <summary>
        ''' Follows the same rule as cUF: an unset value is left out of the header element.
        ''' </summary>
        <Global.System.Xml.Serialization.XmlElementAttribute([Namespace]:="http://www.portalfiscal.inf.br/nfe/wsdl/NfeConsulta2")>  _
        Public Property versaoDados() As String
            Get
                Return Me.versaoDadosField
            End Get
            Set
                Me.versaoDadosField = value
            End Set
        End Property
    End Class
End Namespace
