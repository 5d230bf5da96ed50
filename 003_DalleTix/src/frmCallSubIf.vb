'Assistant dialog shell, finished in its own issue
Public Class frmCallSubIf
    Inherits Form
End Class
