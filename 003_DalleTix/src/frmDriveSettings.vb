'Shell, finished in its own issue; frmColors hands its colours back through these fields
Public Class frmDriveSettings
    Inherits Form
    Friend FColor, BColor As Color
    Friend bAccept As Boolean
End Class
