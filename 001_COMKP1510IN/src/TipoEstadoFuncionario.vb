Imports System

''' <summary>
''' Backed by Byte, so every status code must stay within 0 to 255.
''' </summary>
Public Enum TipoEstadoFuncionario As Byte
    Ativo = 0   '// funcionário está ativo.
    Bloqueado = 1   '// funcionário ligado porém bloqueado, não podendo registrar ponto.
    Livre = 2   '// marca o funcionário como livre, podendo registrar ponto em qualquer lugar.
    Desligado = 3   '// funcionário desligado, não podendo registrar ponto.
End Enum
