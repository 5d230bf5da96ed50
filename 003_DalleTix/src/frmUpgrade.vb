'Shell, finished in its own issue
Public Class frmUpgrade
    Inherits Form
End Class
