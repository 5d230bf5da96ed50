'Assistant dialog shell, finished in its own issue
Public Class frmHMT
    Inherits Form
End Class
