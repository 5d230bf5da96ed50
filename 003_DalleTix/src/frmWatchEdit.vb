'Shell, finished in its own issue
Public Class frmWatchEdit
    Inherits Form
End Class
