' Numbers status items and gives each a Portuguese display label through its Description
' attribute.
Imports System
Imports System.ComponentModel

Public Enum TipoStatus
    <Description("Versão do Firmware")> VersaoFirmware = 0
    <Description("No. de Usuários cadastrados")> NumeroUsuarios = 2
    <Description("No. de Digitais cadastradas")> NumeroDigitais = 3
    ''' <summary>
    ''' Listed after 3, but its value of 1 sets its code.
    ''' </summary>
    <Description("No. de Usuários administradores")> NumeroDeAdministradores = 1
    <Description("Capacidade de Usuários")> CapacidadeUsuarios = 8
    <Description("Capacidade de Registros")> CapacidadeRegistros = 9
End Enum
