'Assistant dialog shell, finished in its own issue
Public Class frmLocalUserVar
    Inherits Form
End Class
