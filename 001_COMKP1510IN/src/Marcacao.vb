''' <summary>
''' Stores Nsr, Pis and date-time, each as a plain string.
''' </summary>
Public Class Marcacao
    Public Nsr As String
    Public DataHora As String
    Public Pis As String
End Class
