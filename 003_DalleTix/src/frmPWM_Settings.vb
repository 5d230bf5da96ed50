'Shell, finished in its own issue
Public Class frmPWM_Settings
    Inherits Form
End Class
