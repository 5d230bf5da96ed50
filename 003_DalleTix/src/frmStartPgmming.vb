'Assistant dialog shell, finished in its own issue
Public Class frmStartPgmming
    Inherits Form
End Class
