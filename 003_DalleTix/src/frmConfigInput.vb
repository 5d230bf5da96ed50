'Assistant dialog shell, finished in its own issue
Public Class frmConfigInput
    Inherits Form
End Class
