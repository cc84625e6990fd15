' Stand-in for the maker's translation library Secullum.Traducao: the programs' texts are
' already in their users' language, so words and screens are left as they are.
Imports System.Windows.Forms

Public Class Traducao

    Public Function TraduzPalavra(texto As String, maiusculas As Boolean, semAcentos As Boolean, contexto As String) As String
        Return texto
    End Function

    Public Sub TraduzTela(tela As Form, controles As Object, maiusculas As Boolean, semAcentos As Boolean)
    End Sub

End Class
