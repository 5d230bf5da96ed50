'Assistant dialog shell, finished in its own issue
Public Class frmGlobalMAMIOSettings
    Inherits Form
End Class
