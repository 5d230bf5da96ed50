'Assistant dialog shell, finished in its own issue
Public Class frmSlewAt
    Inherits Form
End Class
