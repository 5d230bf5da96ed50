'Assistant dialog shell, finished in its own issue
Public Class frmCallSub
    Inherits Form
End Class
