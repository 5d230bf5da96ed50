'Assistant dialog shell, finished in its own issue
Public Class frmConfigOutput
    Inherits Form
End Class
