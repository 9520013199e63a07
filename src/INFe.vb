''' <summary>
''' Implementers map a UF text to the service URL string to call.
''' </summary>
Public Interface INFe
    Function Get_URL(ByVal UF As String) As String
End Interface
