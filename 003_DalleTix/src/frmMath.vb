'Assistant dialog shell, finished in its own issue
Public Class frmMath
    Inherits Form
End Class
