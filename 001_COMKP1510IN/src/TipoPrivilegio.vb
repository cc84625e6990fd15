' Assigns numeric codes to privilege levels: 0 through 3, then 14.
Imports System

Public Enum TipoPrivilegio
    CommonUser = 0
    Enroller = 1
    Administrator = 2
    SuperAdministrator = 3
    Administrator14 = 14
End Enum
