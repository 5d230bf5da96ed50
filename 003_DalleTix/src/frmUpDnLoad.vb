'Shell, finished in its own issue
Public Class frmUpDnLoad
    Inherits Form
End Class
