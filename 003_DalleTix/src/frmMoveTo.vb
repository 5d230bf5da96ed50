'Assistant dialog shell, finished in its own issue
Public Class frmMoveTo
    Inherits Form
End Class
