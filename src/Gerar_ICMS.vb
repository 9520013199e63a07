''' <summary>
''' Abstract base whose Executar takes an ICMS_Dados and a late-bound target object.
''' </summary>
Public MustInherit Class Gerar_ICMS

    Public MustOverride Sub Executar(ByVal _ICMS_Dados As ICMS_Dados, ByVal Objeto As Object)

End Class
