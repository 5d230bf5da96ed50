'Assistant dialog shell, finished in its own issue
Public Class frmGlobalIOSettings
    Inherits Form
End Class
