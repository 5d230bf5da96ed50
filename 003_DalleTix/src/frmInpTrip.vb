'Assistant dialog shell, finished in its own issue
Public Class frmInpTrip
    Inherits Form
End Class
