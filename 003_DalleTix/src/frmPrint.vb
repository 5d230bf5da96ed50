'Assistant dialog shell, finished in its own issue
Public Class frmPrint
    Inherits Form
End Class
