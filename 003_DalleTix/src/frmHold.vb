'Assistant dialog shell, finished in its own issue
Public Class frmHold
    Inherits Form
End Class
