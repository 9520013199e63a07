''' <summary>
''' Implementers turn a status code and its reason text into one message string.
''' </summary>
Public Interface IRetorno
    Function Montar_Mensagem_Retorno(ByVal cStat As String, ByVal xMotivo As String) As String
End Interface
