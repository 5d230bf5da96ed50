'Assistant dialog shell, finished in its own issue
Public Class frmCaptureTrip
    Inherits Form
End Class
