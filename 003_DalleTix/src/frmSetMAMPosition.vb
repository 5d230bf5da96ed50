'Assistant dialog shell, finished in its own issue
Public Class frmSetMAMPosition
    Inherits Form
End Class
