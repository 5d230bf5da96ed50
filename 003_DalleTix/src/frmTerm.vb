'Terminal window shell (NT()), finished with the terminal issue
Public Class frmTerm
    Inherits Form
    Friend bLoading As Boolean
    Friend CTLt As New userctlTerminal
End Class
