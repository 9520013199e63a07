Namespace NFCeConsultaProtocolo4PR

    <Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "4.8.3752.0"),  _
     Global.System.Diagnostics.DebuggerStepThroughAttribute(),  _
     Global.System.ComponentModel.DesignerCategoryAttribute("code"),  _
     Global.System.Web.Services.WebServiceBindingAttribute(Name:="NFeConsultaProtocolo4Soap12", [Namespace]:="http://www.portalfiscal.inf.br/nfe/wsdl/NFeConsultaProtocolo4")>  _
    Partial Public Class NFeConsultaProtocolo4
        Inherits Global.System.Web.Services.Protocols.SoapHttpClientProtocol

        ''' <summary>
        ''' No Url is assigned here, so the endpoint address has to be set on the instance before
        ''' nfeConsultaNF is called.
        ''' </summary>
        Public Sub New()
            MyBase.New
            ' Selects SOAP 1.2 to match the Soap12 binding named on the class; the envelope then
            ' uses the SOAP 1.2 namespace and carries the action in the Content-Type header
            ' instead of a SOAPAction header.
            Me.SoapVersion = Global.System.Web.Services.Protocols.SoapProtocolVersion.Soap12
        End Sub

        ''' <summary>
        ''' Literal use with Bare parameters puts the nfeDadosMsg node directly in the SOAP body,
        ''' with no wrapper element named after the operation.
        ''' </summary>
        <Global.System.Web.Services.Protocols.SoapDocumentMethodAttribute("http://www.portalfiscal.inf.br/nfe/wsdl/NFeConsultaProtocolo4/nfeConsultaNF", Use:=Global.System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=Global.System.Web.Services.Protocols.SoapParameterStyle.Bare)>  _
        Public Function nfeConsultaNF(<Global.System.Xml.Serialization.XmlElementAttribute([Namespace]:="http://www.portalfiscal.inf.br/nfe/wsdl/NFeConsultaProtocolo4")> ByVal nfeDadosMsg As Global.System.Xml.XmlNode) As <Global.System.Xml.Serialization.XmlElementAttribute("nfeResultMsg", [Namespace]:="http://www.portalfiscal.inf.br/nfe/wsdl/NFeConsultaProtocolo4")> Global.System.Xml.XmlNode
            ' Invoke serializes the arguments by position, sends the request synchronously and
            ' deserializes the reply; a SOAP fault is raised as a SoapException instead of being
            ' returned.
            Dim results() As Object = Me.Invoke("nfeConsultaNF", New Object() {nfeDadosMsg})
            ' The only output is the nfeResultMsg element, so the first slot holds the whole
            ' returned XML node.
            Return CType(results(0),Global.System.Xml.XmlNode)
        End Function
    End Class
End Namespace
