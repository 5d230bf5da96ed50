'Assistant dialog shell, finished in its own issue
Public Class frmSet_MDI_MAI_Outputs
    Inherits Form
End Class
