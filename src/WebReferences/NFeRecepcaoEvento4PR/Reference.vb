Namespace NFeRecepcaoEvento4PR

    <Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "4.8.3752.0"),  _
     Global.System.Diagnostics.DebuggerStepThroughAttribute(),  _
     Global.System.ComponentModel.DesignerCategoryAttribute("code"),  _
     Global.System.Web.Services.WebServiceBindingAttribute(Name:="NFeRecepcaoEvento4Soap12", [Namespace]:="http://www.portalfiscal.inf.br/nfe/wsdl/NFeRecepcaoEvento4")>  _
    Partial Public Class NFeRecepcaoEvento4
        Inherits Global.System.Web.Services.Protocols.SoapHttpClientProtocol

        Public Sub New()
            MyBase.New
            ' SOAP 1.2 sends the request as application/soap+xml with the action carried inside
            ' the content type, which matches the Soap12 binding declared on the class.
            Me.SoapVersion = Global.System.Web.Services.Protocols.SoapProtocolVersion.Soap12
        End Sub

        ''' <summary>
        ''' With the bare style, the caller's node is written as the nfeDadosMsg body element
        ''' itself, with no wrapper named after the method. The nfeResultMsg element of the reply
        ''' comes back as a node.
        ''' </summary>
        <Global.System.Web.Services.Protocols.SoapDocumentMethodAttribute("http://www.portalfiscal.inf.br/nfe/wsdl/NFeRecepcaoEvento4/nfeRecepcaoEventoNF", Use:=Global.System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=Global.System.Web.Services.Protocols.SoapParameterStyle.Bare)>  _
        Public Function nfeRecepcaoEventoNF(<Global.System.Xml.Serialization.XmlElementAttribute([Namespace]:="http://www.portalfiscal.inf.br/nfe/wsdl/NFeRecepcaoEvento4")> ByVal nfeDadosMsg As Global.System.Xml.XmlNode) As <Global.System.Xml.Serialization.XmlElementAttribute("nfeResultMsg", [Namespace]:="http://www.portalfiscal.inf.br/nfe/wsdl/NFeRecepcaoEvento4")> Global.System.Xml.XmlNode
            ' Invoke looks up this method's serialization settings by this string, so it must
            ' match the method name. A SOAP fault from the service surfaces here as SoapException.
            Dim results() As Object = Me.Invoke("nfeRecepcaoEventoNF", New Object() {nfeDadosMsg})
            Return CType(results(0),Global.System.Xml.XmlNode)
        End Function
    End Class
End Namespace
