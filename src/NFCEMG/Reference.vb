Namespace NFCEMG

    ''' <summary>
    ''' The unqualified nfeAutorizacaoLoteCompletedEventArgs binds to the NFCEMG type, not to the
    ''' same-named types in NfeAutorizacao4 or elsewhere.
    ''' </summary>
    <Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "4.8.3752.0")> _
    Public Delegate Sub nfeAutorizacaoLoteCompletedEventHandler(ByVal sender As Object, ByVal e As nfeAutorizacaoLoteCompletedEventArgs)

    ''' <summary>
    ''' The Zip delegate takes a different args type from the plain one beside it, so a method typed
    ''' for one args class cannot be attached to the other.
    ''' </summary>
    <Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "4.8.3752.0")> _
    Public Delegate Sub nfeAutorizacaoLoteZipCompletedEventHandler(ByVal sender As Object, ByVal e As nfeAutorizacaoLoteZipCompletedEventArgs)

End Namespace

Namespace NFeRecepcaoEvento4

    ''' <summary>
    ''' Named without the NF suffix used in NFeRecepcaoEvento4New, so code that switches between
    ''' these namespaces must change the delegate name too.
    ''' </summary>
    <Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "4.8.3752.0")> _
    Public Delegate Sub nfeRecepcaoEventoCompletedEventHandler(ByVal sender As Object, ByVal e As nfeRecepcaoEventoCompletedEventArgs)

End Namespace

Namespace NFeRecepcaoEvento4New

    ''' <summary>
    ''' Same name and shape as the delegate in NFeRecepcaoEvento4PR; only the namespace tells them
    ''' apart, so importing both makes the bare name ambiguous.
    ''' </summary>
    <Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "4.8.3752.0")> _
    Public Delegate Sub nfeRecepcaoEventoNFCompletedEventHandler(ByVal sender As Object, ByVal e As nfeRecepcaoEventoNFCompletedEventArgs)

End Namespace

Namespace NFeRecepcaoEvento4PR

    ''' <summary>
    ''' A method declared with (Object, Object) parameters can handle this delegate and the
    ''' NFeRecepcaoEvento4New one alike, through relaxed delegate conversion.
    ''' </summary>
    <Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "4.8.3752.0")> _
    Public Delegate Sub nfeRecepcaoEventoNFCompletedEventHandler(ByVal sender As Object, ByVal e As nfeRecepcaoEventoNFCompletedEventArgs)

End Namespace

Namespace NfeAutorizacao4

    ''' <summary>
    ''' Four other namespaces declare this same name, so qualify it as
    ''' NfeAutorizacao4.nfeAutorizacaoLoteCompletedEventHandler when several of them are imported.
    ''' </summary>
    <Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "4.8.3752.0")> _
    Public Delegate Sub nfeAutorizacaoLoteCompletedEventHandler(ByVal sender As Object, ByVal e As nfeAutorizacaoLoteCompletedEventArgs)

    ''' <summary>
    ''' This Zip name appears in six namespaces in all, including nfceRecepcaoLote2_AM, where it
    ''' pairs with a Lote2 delegate instead of a plain Lote one.
    ''' </summary>
    <Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "4.8.3752.0")> _
    Public Delegate Sub nfeAutorizacaoLoteZipCompletedEventHandler(ByVal sender As Object, ByVal e As nfeAutorizacaoLoteZipCompletedEventArgs)

End Namespace

Namespace NfeInutilizacao4

    ''' <summary>
    ''' Shares its name with nfceInutilizacao3_PR and nfceInutilizacao4; the NF2-spelled delegates
    ''' elsewhere are separate types.
    ''' </summary>
    <Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "4.8.3752.0")> _
    Public Delegate Sub nfeInutilizacaoNFCompletedEventHandler(ByVal sender As Object, ByVal e As nfeInutilizacaoNFCompletedEventArgs)

End Namespace

Namespace NfeRecepcaoEventoMGSoap

    ''' <summary>
    ''' Like NFeRecepcaoEvento4, it uses the name without NF; its args type comes only from this
    ''' namespace.
    ''' </summary>
    <Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "4.8.3752.0")> _
    Public Delegate Sub nfeRecepcaoEventoCompletedEventHandler(ByVal sender As Object, ByVal e As nfeRecepcaoEventoCompletedEventArgs)

End Namespace

Namespace NfeRecepcaoEvento_SP

    ''' <summary>
    ''' The sender is typed Object, so a handler must cast it before calling members of whatever
    ''' raised the event.
    ''' </summary>
    <Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "4.8.3752.0")> _
    Public Delegate Sub nfeRecepcaoEventoNFCompletedEventHandler(ByVal sender As Object, ByVal e As nfeRecepcaoEventoNFCompletedEventArgs)

End Namespace

Namespace NfeRetAutorizacao4

    ''' <summary>
    ''' Also declared in nfceRetRecepcaoLote2 and nfeRetAutorizacaoLote_RS, each bound to its own
    ''' args type.
    ''' </summary>
    <Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "4.8.3752.0")> _
    Public Delegate Sub nfeRetAutorizacaoLoteCompletedEventHandler(ByVal sender As Object, ByVal e As nfeRetAutorizacaoLoteCompletedEventArgs)

End Namespace

Namespace NfeStatusServico4

    ''' <summary>
    ''' The only other declaration of this name is in nfceConsultaNF3PR; pick the one whose args
    ''' type the handler accepts.
    ''' </summary>
    <Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "4.8.3752.0")> _
    Public Delegate Sub nfeStatusServicoNFCompletedEventHandler(ByVal sender As Object, ByVal e As nfeStatusServicoNFCompletedEventArgs)

End Namespace

Namespace nfceAutorizacao3_PR

    ''' <summary>
    ''' Mirrors the NFCEMG pair; VB delegate types are nominal, so an instance of the NFCEMG
    ''' delegate cannot be stored in a variable of this type even though the shape is the same.
    ''' </summary>
    <Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "4.8.3752.0")> _
    Public Delegate Sub nfeAutorizacaoLoteCompletedEventHandler(ByVal sender As Object, ByVal e As nfeAutorizacaoLoteCompletedEventArgs)

    ''' <summary>
    ''' To share a handler with the NFCEMG Zip delegate, attach the same Object-typed method with
    ''' AddressOf separately to each.
    ''' </summary>
    <Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "4.8.3752.0")> _
    Public Delegate Sub nfeAutorizacaoLoteZipCompletedEventHandler(ByVal sender As Object, ByVal e As nfeAutorizacaoLoteZipCompletedEventArgs)

End Namespace

Namespace nfceConsultaNF2

    ''' <summary>
    ''' Also declared in nfceConsultaNF2_AM and nfeConsultaNF2; the three are separate types with
    ''' the same shape.
    ''' </summary>
    <Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "4.8.3752.0")> _
    Public Delegate Sub nfeConsultaNF2CompletedEventHandler(ByVal sender As Object, ByVal e As nfeConsultaNF2CompletedEventArgs)

End Namespace

Namespace nfceConsultaNF2_AM

    ''' <summary>
    ''' Which of the three same-named delegates applies depends on the args type the handler takes.
    ''' </summary>
    <Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "4.8.3752.0")> _
    Public Delegate Sub nfeConsultaNF2CompletedEventHandler(ByVal sender As Object, ByVal e As nfeConsultaNF2CompletedEventArgs)

End Namespace

Namespace nfceConsultaNF3PR

    ''' <summary>
    ''' The delegate name, not the namespace name, shows which completion this is; it matches the
    ''' name in NfeStatusServico4.
    ''' </summary>
    <Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "4.8.3752.0")> _
    Public Delegate Sub nfeStatusServicoNFCompletedEventHandler(ByVal sender As Object, ByVal e As nfeStatusServicoNFCompletedEventArgs)

End Namespace

Namespace nfceInutilizacao3_PR

    ''' <summary>
    ''' A handler that ignores its arguments can be a Sub with no parameters at all; VB relaxed
    ''' delegates accept AddressOf to it.
    ''' </summary>
    <Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "4.8.3752.0")> _
    Public Delegate Sub nfeInutilizacaoNFCompletedEventHandler(ByVal sender As Object, ByVal e As nfeInutilizacaoNFCompletedEventArgs)

End Namespace

Namespace nfceInutilizacao4

    ''' <summary>
    ''' Same name as in NfeInutilizacao4 and nfceInutilizacao3_PR, resolved against this namespace's
    ''' args type.
    ''' </summary>
    <Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "4.8.3752.0")> _
    Public Delegate Sub nfeInutilizacaoNFCompletedEventHandler(ByVal sender As Object, ByVal e As nfeInutilizacaoNFCompletedEventArgs)

End Namespace

Namespace nfceInutilizacaoNF2

    ''' <summary>
    ''' The NF2 spelling makes this a different name from the NF-suffixed delegates; it is also
    ''' declared in nfceInutilizacaoNF2_AM and nfeInutilizacaoNF2.
    ''' </summary>
    <Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "4.8.3752.0")> _
    Public Delegate Sub nfeInutilizacaoNF2CompletedEventHandler(ByVal sender As Object, ByVal e As nfeInutilizacaoNF2CompletedEventArgs)

End Namespace

Namespace nfceInutilizacaoNF2_AM

    ''' <summary>
    ''' Only the namespace separates it from the nfceInutilizacaoNF2 delegate.
    ''' </summary>
    <Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "4.8.3752.0")> _
    Public Delegate Sub nfeInutilizacaoNF2CompletedEventHandler(ByVal sender As Object, ByVal e As nfeInutilizacaoNF2CompletedEventArgs)

End Namespace

Namespace nfceRecepcaoEvento

    ''' <summary>
    ''' Four namespaces use this exact name: NFeRecepcaoEvento4, NfeRecepcaoEventoMGSoap, this one
    ''' and nfceRecepcaoEvento_AM.
    ''' </summary>
    <Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "4.8.3752.0")> _
    Public Delegate Sub nfeRecepcaoEventoCompletedEventHandler(ByVal sender As Object, ByVal e As nfeRecepcaoEventoCompletedEventArgs)

End Namespace

Namespace nfceRecepcaoEvento_AM

    ''' <summary>
    ''' Its args type is this namespace's own, so it differs from the nfceRecepcaoEvento delegate
    ''' despite the shared name.
    ''' </summary>
    <Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "4.8.3752.0")> _
    Public Delegate Sub nfeRecepcaoEventoCompletedEventHandler(ByVal sender As Object, ByVal e As nfeRecepcaoEventoCompletedEventArgs)

End Namespace

Namespace nfceRecepcaoLote2_AM

    ''' <summary>
    ''' This is the only namespace holding both the Zip authorization delegate and a Lote2 one, each
    ''' with its own args type.
    ''' </summary>
    <Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "4.8.3752.0")> _
    Public Delegate Sub nfeAutorizacaoLoteZipCompletedEventHandler(ByVal sender As Object, ByVal e As nfeAutorizacaoLoteZipCompletedEventArgs)

    ''' <summary>
    ''' The other declaration of this name is in nfeRecepcaoLote2.
    ''' </summary>
    <Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "4.8.3752.0")> _
    Public Delegate Sub nfeRecepcaoLote2CompletedEventHandler(ByVal sender As Object, ByVal e As nfeRecepcaoLote2CompletedEventArgs)

End Namespace

Namespace nfceRecepcaoLote2_RS

    ''' <summary>
    ''' Same pair of names as NfeAutorizacao4 and nfceAutorizacao3_PR, bound here to this
    ''' namespace's args types.
    ''' </summary>
    <Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "4.8.3752.0")> _
    Public Delegate Sub nfeAutorizacaoLoteCompletedEventHandler(ByVal sender As Object, ByVal e As nfeAutorizacaoLoteCompletedEventArgs)

    ''' <summary>
    ''' Paired with the Lote delegate above; the two take different args types.
    ''' </summary>
    <Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "4.8.3752.0")> _
    Public Delegate Sub nfeAutorizacaoLoteZipCompletedEventHandler(ByVal sender As Object, ByVal e As nfeAutorizacaoLoteZipCompletedEventArgs)

End Namespace

Namespace nfceRecepcaoLote2_SVRS

    ''' <summary>
    ''' Identical in shape to the nfceRecepcaoLote2_RS delegate; importing both namespaces makes the
    ''' bare name ambiguous.
    ''' </summary>
    <Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "4.8.3752.0")> _
    Public Delegate Sub nfeAutorizacaoLoteCompletedEventHandler(ByVal sender As Object, ByVal e As nfeAutorizacaoLoteCompletedEventArgs)

    ''' <summary>
    ''' Same shape as the RS Zip delegate, but a distinct type.
    ''' </summary>
    <Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "4.8.3752.0")> _
    Public Delegate Sub nfeAutorizacaoLoteZipCompletedEventHandler(ByVal sender As Object, ByVal e As nfeAutorizacaoLoteZipCompletedEventArgs)

End Namespace

Namespace nfceRetRecepcao2_AM

    ''' <summary>
    ''' This name is declared only here and in nfeRetRecepcao2.
    ''' </summary>
    <Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "4.8.3752.0")> _
    Public Delegate Sub nfeRetRecepcao2CompletedEventHandler(ByVal sender As Object, ByVal e As nfeRetRecepcao2CompletedEventArgs)

End Namespace

Namespace nfceRetRecepcaoLote2

    ''' <summary>
    ''' Declares the RetAutorizacaoLote name, as NfeRetAutorizacao4 and nfeRetAutorizacaoLote_RS do.
    ''' </summary>
    <Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "4.8.3752.0")> _
    Public Delegate Sub nfeRetAutorizacaoLoteCompletedEventHandler(ByVal sender As Object, ByVal e As nfeRetAutorizacaoLoteCompletedEventArgs)

End Namespace

Namespace nfceStatusServicoNF2

    ''' <summary>
    ''' One of three declarations of this name, with nfceStatusServicoNF2_AM and
    ''' nfeStatusServicoNF2.
    ''' </summary>
    <Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "4.8.3752.0")> _
    Public Delegate Sub nfeStatusServicoNF2CompletedEventHandler(ByVal sender As Object, ByVal e As nfeStatusServicoNF2CompletedEventArgs)

End Namespace

Namespace nfceStatusServicoNF2_AM

    ''' <summary>
    ''' Its args type is resolved within nfceStatusServicoNF2_AM only.
    ''' </summary>
    <Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "4.8.3752.0")> _
    Public Delegate Sub nfeStatusServicoNF2CompletedEventHandler(ByVal sender As Object, ByVal e As nfeStatusServicoNF2CompletedEventArgs)

End Namespace

Namespace nfeConsultaNF2

    ''' <summary>
    ''' Same name as in nfceConsultaNF2 and nfceConsultaNF2_AM.
    ''' </summary>
    <Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "4.8.3752.0")> _
    Public Delegate Sub nfeConsultaNF2CompletedEventHandler(ByVal sender As Object, ByVal e As nfeConsultaNF2CompletedEventArgs)

End Namespace

Namespace nfeConsultaNFDest

    ''' <summary>
    ''' No other namespace declares this name.
    ''' </summary>
    <Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "4.8.3752.0")> _
    Public Delegate Sub nfeConsultaNFDestCompletedEventHandler(ByVal sender As Object, ByVal e As nfeConsultaNFDestCompletedEventArgs)

End Namespace

Namespace nfeDownloadNF

    ''' <summary>
    ''' The only declaration of this name.
    ''' </summary>
    <Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "4.8.3752.0")> _
    Public Delegate Sub nfeDownloadNFCompletedEventHandler(ByVal sender As Object, ByVal e As nfeDownloadNFCompletedEventArgs)

End Namespace

Namespace nfeDownloadNFDistribuicao

    ''' <summary>
    ''' The delegate is named nfeDistDFeInteresse rather than after the namespace; search for it by
    ''' that name.
    ''' </summary>
    <Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "4.8.3752.0")> _
    Public Delegate Sub nfeDistDFeInteresseCompletedEventHandler(ByVal sender As Object, ByVal e As nfeDistDFeInteresseCompletedEventArgs)

End Namespace

Namespace nfeInutilizacaoNF2

    ''' <summary>
    ''' Same name as the two nfceInutilizacaoNF2 variants.
    ''' </summary>
    <Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "4.8.3752.0")> _
    Public Delegate Sub nfeInutilizacaoNF2CompletedEventHandler(ByVal sender As Object, ByVal e As nfeInutilizacaoNF2CompletedEventArgs)

End Namespace

Namespace nfeRecepcaoEventoNF

    ''' <summary>
    ''' One of four declarations of this name, alongside NFeRecepcaoEvento4New, NFeRecepcaoEvento4PR
    ''' and NfeRecepcaoEvento_SP.
    ''' </summary>
    <Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "4.8.3752.0")> _
    Public Delegate Sub nfeRecepcaoEventoNFCompletedEventHandler(ByVal sender As Object, ByVal e As nfeRecepcaoEventoNFCompletedEventArgs)

End Namespace

Namespace nfeRecepcaoLote2

    ''' <summary>
    ''' Shares its name with the second delegate in nfceRecepcaoLote2_AM.
    ''' </summary>
    <Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "4.8.3752.0")> _
    Public Delegate Sub nfeRecepcaoLote2CompletedEventHandler(ByVal sender As Object, ByVal e As nfeRecepcaoLote2CompletedEventArgs)

End Namespace

Namespace nfeRetAutorizacaoLote_RS

    ''' <summary>
    ''' The RS counterpart of the NfeRetAutorizacao4 delegate, with its own args type.
    ''' </summary>
    <Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "4.8.3752.0")> _
    Public Delegate Sub nfeRetAutorizacaoLoteCompletedEventHandler(ByVal sender As Object, ByVal e As nfeRetAutorizacaoLoteCompletedEventArgs)

End Namespace

Namespace nfeRetRecepcao2

    ''' <summary>
    ''' Paired by name with the nfceRetRecepcao2_AM delegate.
    ''' </summary>
    <Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "4.8.3752.0")> _
    Public Delegate Sub nfeRetRecepcao2CompletedEventHandler(ByVal sender As Object, ByVal e As nfeRetRecepcao2CompletedEventArgs)

End Namespace

Namespace nfeStatusServicoNF2

    ''' <summary>
    ''' The third declaration of this name, bound to this namespace's args type.
    ''' </summary>
    <Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "4.8.3752.0")> _
    Public Delegate Sub nfeStatusServicoNF2CompletedEventHandler(ByVal sender As Object, ByVal e As nfeStatusServicoNF2CompletedEventArgs)

End Namespace
