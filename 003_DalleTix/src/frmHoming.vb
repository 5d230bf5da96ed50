'Assistant dialog shell, finished in its own issue
Public Class frmHoming
    Inherits Form
End Class
