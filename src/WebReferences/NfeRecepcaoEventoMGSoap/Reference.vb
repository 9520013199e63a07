Namespace NfeRecepcaoEventoMGSoap

    <Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "4.8.3752.0"),  _
     Global.System.Diagnostics.DebuggerStepThroughAttribute(),  _
     Global.System.ComponentModel.DesignerCategoryAttribute("code"),  _
     Global.System.Web.Services.WebServiceBindingAttribute(Name:="NFeRecepcaoEvento4Soap12", [Namespace]:="http://www.portalfiscal.inf.br/nfe/wsdl/NFeRecepcaoEvento4")>  _
    Partial Public Class NFeRecepcaoEvento4
        Inherits Global.System.Web.Services.Protocols.SoapHttpClientProtocol

        Public Sub New()
            MyBase.New
            Me.SoapVersion = Global.System.Web.Services.Protocols.SoapProtocolVersion.Soap12
        End Sub

        ''' <summary>
        ''' Here the body is built from typed wrappers rather than a raw node: the nfeDadosMsg
        ''' object becomes the nfeDadosMsg element with its Any nodes as content, and the reply's
        ''' nfeResultMsg element is read into an nfeResultMsg object. The action ends in
        ''' nfeRecepcaoEvento, while the same-named classes in the other namespaces use
        ''' nfeRecepcaoEventoNF.
        ''' </summary>
        <Global.System.Web.Services.Protocols.SoapDocumentMethodAttribute("http://www.portalfiscal.inf.br/nfe/wsdl/NFeRecepcaoEvento4/nfeRecepcaoEvento", Use:=Global.System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=Global.System.Web.Services.Protocols.SoapParameterStyle.Bare)>  _
        Public Function nfeRecepcaoEvento(<Global.System.Xml.Serialization.XmlElementAttribute([Namespace]:="http://www.portalfiscal.inf.br/nfe/wsdl/NFeRecepcaoEvento4")> ByVal nfeDadosMsg As nfeDadosMsg) As <Global.System.Xml.Serialization.XmlElementAttribute("nfeResultMsg", [Namespace]:="http://www.portalfiscal.inf.br/nfe/wsdl/NFeRecepcaoEvento4")> nfeResultMsg
            ' The string must equal the method name so Invoke can find these attributes.
            Dim results() As Object = Me.Invoke("nfeRecepcaoEvento", New Object() {nfeDadosMsg})
            ' If the reply has no nfeResultMsg element the result is Nothing rather than an empty
            ' wrapper.
            Return CType(results(0),nfeResultMsg)
        End Function
    End Class

    <Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "4.8.3752.0"),  _
     Global.System.SerializableAttribute(),  _
     Global.System.Diagnostics.DebuggerStepThroughAttribute(),  _
     Global.System.ComponentModel.DesignerCategoryAttribute("code"),  _
     Global.System.Xml.Serialization.XmlTypeAttribute(AnonymousType:=true, [Namespace]:="http://www.portalfiscal.inf.br/nfe/wsdl/NFeRecepcaoEvento4")>  _
    Partial Public Class nfeDadosMsg

        ''' <summary>
        ''' Backing array for Any. It starts as Nothing, and while it is Nothing the serializer
        ''' writes no content for the element.
        ''' </summary>
        Private anyField() As Global.System.Xml.XmlNode

        ''' <summary>
        ''' XmlAnyElement collects every child element, whatever its name or namespace, and XmlText
        ''' collects text content, so child elements and text both land in this one array.
        ''' </summary>
        <Global.System.Xml.Serialization.XmlTextAttribute(),  _
         Global.System.Xml.Serialization.XmlAnyElementAttribute()>  _
        Public Property Any() As Global.System.Xml.XmlNode()
            Get
                Return Me.anyField
            End Get
            Set
                ' The array reference is stored as given, so changes the caller makes to that
                ' array before the call show up in the message.
                Me.anyField = value
            End Set
        End Property
    End Class

    <Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "4.8.3752.0"),  _
     Global.System.SerializableAttribute(),  _
     Global.System.Diagnostics.DebuggerStepThroughAttribute(),  _
     Global.System.ComponentModel.DesignerCategoryAttribute("code"),  _
     Global.System.Xml.Serialization.XmlTypeAttribute(AnonymousType:=true, [Namespace]:="http://www.portalfiscal.inf.br/nfe/wsdl/NFeRecepcaoEvento4")>  _
    Partial Public Class nfeResultMsg

        Private anyField() As Global.System.Xml.XmlNode

        ''' <summary>
        ''' Filled when the reply is read: each child element and text node of nfeResultMsg becomes
        ''' one entry, in document order.
        ''' </summary>
        <Global.System.Xml.Serialization.XmlTextAttribute(),  _
         Global.System.Xml.Serialization.XmlAnyElementAttribute()>  _
        Public Property Any() As Global.System.Xml.XmlNode()
            Get
                Return Me.anyField
            End Get
            Set
                Me.anyField = value
            End Set
        End Property
    End Class
End Namespace
