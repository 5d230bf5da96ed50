'Assistant dialog shell, finished in its own issue
Public Class frmPosTrip
    Inherits Form
End Class
