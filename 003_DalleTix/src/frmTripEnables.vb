'Assistant dialog shell, finished in its own issue
Public Class frmTripEnables
    Inherits Form
End Class
