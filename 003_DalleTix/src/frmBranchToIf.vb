'Assistant dialog shell, finished in its own issue
Public Class frmBranchToIf
    Inherits Form
End Class
