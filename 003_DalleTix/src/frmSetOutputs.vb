'Assistant dialog shell, finished in its own issue
Public Class frmSetOutputs
    Inherits Form
End Class
