'Assistant dialog shell, finished in its own issue
Public Class frmAttenOut
    Inherits Form
End Class
