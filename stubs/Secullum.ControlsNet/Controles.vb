' Stand-in for the maker's control library Secullum.ControlsNet, which no registry serves:
' each control is the plain Windows Forms control it stands for.
Imports System.Windows.Forms

Public Class secBOTAO
    Inherits Button
End Class

Public Class secFLATBOTAO
    Inherits Button
End Class

Public Class secPANEL
    Inherits Panel
End Class

Public Class secTEXT
    Inherits TextBox
End Class

Public Class secCOMBOBOX
    Inherits ComboBox
End Class
