'Shell, finished in its own issue
Public Class frmDalleTixSettings
    Inherits Form
End Class
