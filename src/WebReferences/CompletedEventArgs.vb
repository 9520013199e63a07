' Completion event-args types for the delegates declared in NFCEMG/Reference.vb.

Namespace NFCEMG

    <Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "4.8.3752.0")>  _
    Partial Public Class nfeAutorizacaoLoteCompletedEventArgs
        Inherits Global.System.EventArgs
    End Class

    <Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "4.8.3752.0")>  _
    Partial Public Class nfeAutorizacaoLoteZipCompletedEventArgs
        Inherits Global.System.EventArgs
    End Class
End Namespace

Namespace NFeRecepcaoEvento4

    <Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "4.8.3752.0")>  _
    Partial Public Class nfeRecepcaoEventoCompletedEventArgs
        Inherits Global.System.EventArgs
    End Class
End Namespace

Namespace NFeRecepcaoEvento4New

    <Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "4.8.3752.0")>  _
    Partial Public Class nfeRecepcaoEventoNFCompletedEventArgs
        Inherits Global.System.EventArgs
    End Class
End Namespace

Namespace NFeRecepcaoEvento4PR

    <Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "4.8.3752.0")>  _
    Partial Public Class nfeRecepcaoEventoNFCompletedEventArgs
        Inherits Global.System.EventArgs
    End Class
End Namespace

Namespace NfeAutorizacao4

    <Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "4.8.3752.0")>  _
    Partial Public Class nfeAutorizacaoLoteCompletedEventArgs
        Inherits Global.System.EventArgs
    End Class

    <Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "4.8.3752.0")>  _
    Partial Public Class nfeAutorizacaoLoteZipCompletedEventArgs
        Inherits Global.System.EventArgs
    End Class
End Namespace

Namespace NfeInutilizacao4

    <Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "4.8.3752.0")>  _
    Partial Public Class nfeInutilizacaoNFCompletedEventArgs
        Inherits Global.System.EventArgs
    End Class
End Namespace

Namespace NfeRecepcaoEventoMGSoap

    <Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "4.8.3752.0")>  _
    Partial Public Class nfeRecepcaoEventoCompletedEventArgs
        Inherits Global.System.EventArgs
    End Class
End Namespace

Namespace NfeRecepcaoEvento_SP

    <Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "4.8.3752.0")>  _
    Partial Public Class nfeRecepcaoEventoNFCompletedEventArgs
        Inherits Global.System.EventArgs
    End Class
End Namespace

Namespace NfeRetAutorizacao4

    <Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "4.8.3752.0")>  _
    Partial Public Class nfeRetAutorizacaoLoteCompletedEventArgs
        Inherits Global.System.EventArgs
    End Class
End Namespace

Namespace NfeStatusServico4

    <Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "4.8.3752.0")>  _
    Partial Public Class nfeStatusServicoNFCompletedEventArgs
        Inherits Global.System.EventArgs
    End Class
End Namespace

Namespace nfceAutorizacao3_PR

    <Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "4.8.3752.0")>  _
    Partial Public Class nfeAutorizacaoLoteCompletedEventArgs
        Inherits Global.System.EventArgs
    End Class

    <Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "4.8.3752.0")>  _
    Partial Public Class nfeAutorizacaoLoteZipCompletedEventArgs
        Inherits Global.System.EventArgs
    End Class
End Namespace

Namespace nfceConsultaNF2

    <Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "4.8.3752.0")>  _
    Partial Public Class nfeConsultaNF2CompletedEventArgs
        Inherits Global.System.EventArgs
    End Class
End Namespace

Namespace nfceConsultaNF2_AM

    <Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "4.8.3752.0")>  _
    Partial Public Class nfeConsultaNF2CompletedEventArgs
        Inherits Global.System.EventArgs
    End Class
End Namespace

Namespace nfceConsultaNF3PR

    <Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "4.8.3752.0")>  _
    Partial Public Class nfeStatusServicoNFCompletedEventArgs
        Inherits Global.System.EventArgs
    End Class
End Namespace

Namespace nfceInutilizacao3_PR

    <Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "4.8.3752.0")>  _
    Partial Public Class nfeInutilizacaoNFCompletedEventArgs
        Inherits Global.System.EventArgs
    End Class
End Namespace

Namespace nfceInutilizacao4

    <Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "4.8.3752.0")>  _
    Partial Public Class nfeInutilizacaoNFCompletedEventArgs
        Inherits Global.System.EventArgs
    End Class
End Namespace

Namespace nfceInutilizacaoNF2

    <Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "4.8.3752.0")>  _
    Partial Public Class nfeInutilizacaoNF2CompletedEventArgs
        Inherits Global.System.EventArgs
    End Class
End Namespace

Namespace nfceInutilizacaoNF2_AM

    <Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "4.8.3752.0")>  _
    Partial Public Class nfeInutilizacaoNF2CompletedEventArgs
        Inherits Global.System.EventArgs
    End Class
End Namespace

Namespace nfceRecepcaoEvento

    <Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "4.8.3752.0")>  _
    Partial Public Class nfeRecepcaoEventoCompletedEventArgs
        Inherits Global.System.EventArgs
    End Class
End Namespace

Namespace nfceRecepcaoEvento_AM

    <Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "4.8.3752.0")>  _
    Partial Public Class nfeRecepcaoEventoCompletedEventArgs
        Inherits Global.System.EventArgs
    End Class
End Namespace

Namespace nfceRecepcaoLote2_AM

    <Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "4.8.3752.0")>  _
    Partial Public Class nfeAutorizacaoLoteZipCompletedEventArgs
        Inherits Global.System.EventArgs
    End Class

    <Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "4.8.3752.0")>  _
    Partial Public Class nfeRecepcaoLote2CompletedEventArgs
        Inherits Global.System.EventArgs
    End Class
End Namespace

Namespace nfceRecepcaoLote2_RS

    <Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "4.8.3752.0")>  _
    Partial Public Class nfeAutorizacaoLoteCompletedEventArgs
        Inherits Global.System.EventArgs
    End Class

    <Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "4.8.3752.0")>  _
    Partial Public Class nfeAutorizacaoLoteZipCompletedEventArgs
        Inherits Global.System.EventArgs
    End Class
End Namespace

Namespace nfceRecepcaoLote2_SVRS

    <Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "4.8.3752.0")>  _
    Partial Public Class nfeAutorizacaoLoteCompletedEventArgs
        Inherits Global.System.EventArgs
    End Class

    <Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "4.8.3752.0")>  _
    Partial Public Class nfeAutorizacaoLoteZipCompletedEventArgs
        Inherits Global.System.EventArgs
    End Class
End Namespace

Namespace nfceRetRecepcao2_AM

    <Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "4.8.3752.0")>  _
    Partial Public Class nfeRetRecepcao2CompletedEventArgs
        Inherits Global.System.EventArgs
    End Class
End Namespace

Namespace nfceRetRecepcaoLote2

    <Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "4.8.3752.0")>  _
    Partial Public Class nfeRetAutorizacaoLoteCompletedEventArgs
        Inherits Global.System.EventArgs
    End Class
End Namespace

Namespace nfceStatusServicoNF2

    <Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "4.8.3752.0")>  _
    Partial Public Class nfeStatusServicoNF2CompletedEventArgs
        Inherits Global.System.EventArgs
    End Class
End Namespace

Namespace nfceStatusServicoNF2_AM

    <Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "4.8.3752.0")>  _
    Partial Public Class nfeStatusServicoNF2CompletedEventArgs
        Inherits Global.System.EventArgs
    End Class
End Namespace

Namespace nfeConsultaNF2

    <Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "4.8.3752.0")>  _
    Partial Public Class nfeConsultaNF2CompletedEventArgs
        Inherits Global.System.EventArgs
    End Class
End Namespace

Namespace nfeConsultaNFDest

    <Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "4.8.3752.0")>  _
    Partial Public Class nfeConsultaNFDestCompletedEventArgs
        Inherits Global.System.EventArgs
    End Class
End Namespace

Namespace nfeDownloadNF

    <Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "4.8.3752.0")>  _
    Partial Public Class nfeDownloadNFCompletedEventArgs
        Inherits Global.System.EventArgs
    End Class
End Namespace

Namespace nfeDownloadNFDistribuicao

    <Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "4.8.3752.0")>  _
    Partial Public Class nfeDistDFeInteresseCompletedEventArgs
        Inherits Global.System.EventArgs
    End Class
End Namespace

Namespace nfeInutilizacaoNF2

    <Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "4.8.3752.0")>  _
    Partial Public Class nfeInutilizacaoNF2CompletedEventArgs
        Inherits Global.System.EventArgs
    End Class
End Namespace

Namespace nfeRecepcaoEventoNF

    <Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "4.8.3752.0")>  _
    Partial Public Class nfeRecepcaoEventoNFCompletedEventArgs
        Inherits Global.System.EventArgs
    End Class
End Namespace

Namespace nfeRecepcaoLote2

    <Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "4.8.3752.0")>  _
    Partial Public Class nfeRecepcaoLote2CompletedEventArgs
        Inherits Global.System.EventArgs
    End Class
End Namespace

Namespace nfeRetAutorizacaoLote_RS

    <Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "4.8.3752.0")>  _
    Partial Public Class nfeRetAutorizacaoLoteCompletedEventArgs
        Inherits Global.System.EventArgs
    End Class
End Namespace

Namespace nfeRetRecepcao2

    <Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "4.8.3752.0")>  _
    Partial Public Class nfeRetRecepcao2CompletedEventArgs
        Inherits Global.System.EventArgs
    End Class
End Namespace

Namespace nfeStatusServicoNF2

    <Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "4.8.3752.0")>  _
    Partial Public Class nfeStatusServicoNF2CompletedEventArgs
        Inherits Global.System.EventArgs
    End Class
End Namespace
