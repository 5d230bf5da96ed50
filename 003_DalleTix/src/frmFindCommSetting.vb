'Shell, finished in its own issue
Public Class frmFindCommSetting
    Inherits Form
End Class
