'Assistant dialog shell, finished in its own issue
Public Class frmTimeTrip
    Inherits Form
End Class
