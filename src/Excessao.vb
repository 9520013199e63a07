''' <summary>
''' Exception that passes its message and inner exception to the base and also keeps the inner one
''' for getMinhaException.
''' </summary>
Public Class Excessao
    Inherits Exception

    Private _minhaException As Exception
    Public Sub New(mensagem As String, ex As Exception)
        MyBase.New(mensagem, ex)
        _minhaException = ex
    End Sub

    Public Function getMinhaException() As Exception
        Return _minhaException
    End Function

End Class
