'Assistant dialog shell, finished in its own issue
Public Class frmInp2Var
    Inherits Form
End Class
