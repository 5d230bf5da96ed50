'Shell, finished in its own issue
Public Class frmReMapDrive
    Inherits Form
End Class
