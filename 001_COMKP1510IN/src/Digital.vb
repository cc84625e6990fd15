''' <summary>
''' Plain data holder with five auto-properties and no logic or validation.
''' </summary>
Public Class Digital

    Public Property Dedo As Integer

    Public Property TamanhoTemplate As Integer

    Public Property Template As String

    Public Property Flag As Integer

    Public Property TemplateCodigo As String

End Class
