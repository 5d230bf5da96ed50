'Assistant dialog shell, finished in its own issue
Public Class frmConfigAnalog
    Inherits Form
End Class
