'Assistant dialog shell, finished in its own issue
Public Class frmConfigIO
    Inherits Form
End Class
