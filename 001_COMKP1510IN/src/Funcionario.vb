''' <summary>
''' Carries a record's identifier, name, password, privilege, Pis and list of Digital entries.
''' </summary>
Public Class Funcionario
    Public Property NumeroIdentificador As String
    Public Property Nome As String
    Public Property Senha As String
    Public Property Privilegio As TipoPrivilegio
    Public Property Pis As String
    Public Property Digitais As List(Of Digital)
End Class
