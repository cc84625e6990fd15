''' <summary>
''' Reports a cancelled communication or an error with its message.
''' </summary>
Public Class RespostaOffline
    Public Property ComunicacaoCancelada As Boolean
    Public Property Erro As Boolean
    Public Property MensagemErro As String
End Class
