'Assistant dialog shell, finished in its own issue
Public Class frmBranchTo
    Inherits Form
End Class
