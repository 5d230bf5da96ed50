'Assistant dialog shell, finished in its own issue
Public Class frmTripMainPwrLoss
    Inherits Form
End Class
