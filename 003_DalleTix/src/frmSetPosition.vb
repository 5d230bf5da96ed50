'Assistant dialog shell, finished in its own issue
Public Class frmSetPosition
    Inherits Form
End Class
