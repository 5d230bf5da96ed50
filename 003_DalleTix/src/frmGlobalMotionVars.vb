'Assistant dialog shell, finished in its own issue
Public Class frmGlobalMotionVars
    Inherits Form
End Class
