'Assistant dialog shell, finished in its own issue
Public Class frmConfigMAMAnalog
    Inherits Form
End Class
