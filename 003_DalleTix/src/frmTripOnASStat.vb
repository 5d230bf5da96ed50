'Assistant dialog shell, finished in its own issue
Public Class frmTripOnASStat
    Inherits Form
End Class
