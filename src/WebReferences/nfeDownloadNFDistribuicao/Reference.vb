Namespace nfeDownloadNFDistribuicao

    <Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "4.8.3752.0"),  _
     Global.System.Diagnostics.DebuggerStepThroughAttribute(),  _
     Global.System.ComponentModel.DesignerCategoryAttribute("code"),  _
     Global.System.Web.Services.WebServiceBindingAttribute(Name:="NFeDistribuicaoDFeSoap12", [Namespace]:="http://www.portalfiscal.inf.br/nfe/wsdl/NFeDistribuicaoDFe")>  _
    Partial Public Class NFeDistribuicaoDFe
        Inherits Global.System.Web.Services.Protocols.SoapHttpClientProtocol

        Public Sub New()
            MyBase.New
            ' SOAP 1.2 matches the Soap12 binding declared on the class.
            Me.SoapVersion = Global.System.Web.Services.Protocols.SoapProtocolVersion.Soap12
        End Sub

        ''' <summary>
        ''' Unlike the other clients, this one uses the wrapped style. The request body is an
        ''' nfeDistDFeInteresse element in the service namespace containing an nfeDadosMsg child
        ''' built from the node. The reply is expected as nfeDistDFeInteresseResponse wrapping
        ''' nfeDistDFeInteresseResult.
        ''' </summary>
        <Global.System.Web.Services.Protocols.SoapDocumentMethodAttribute("http://www.portalfiscal.inf.br/nfe/wsdl/NFeDistribuicaoDFe/nfeDistDFeInteresse", RequestNamespace:="http://www.portalfiscal.inf.br/nfe/wsdl/NFeDistribuicaoDFe", ResponseNamespace:="http://www.portalfiscal.inf.br/nfe/wsdl/NFeDistribuicaoDFe", Use:=Global.System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=Global.System.Web.Services.Protocols.SoapParameterStyle.Wrapped)>  _
        Public Function nfeDistDFeInteresse(ByVal nfeDadosMsg As Global.System.Xml.XmlNode) As Global.System.Xml.XmlNode
            ' The string must match the method name so Invoke picks up the wrapped settings. A
            ' fault raises SoapException.
            Dim results() As Object = Me.Invoke("nfeDistDFeInteresse", New Object() {nfeDadosMsg})
            ' The nfeDistDFeInteresseResult element is returned as a node, or Nothing if it is
            ' absent.
            Return CType(results(0),Global.System.Xml.XmlNode)
        End Function
    End Class
End Namespace
