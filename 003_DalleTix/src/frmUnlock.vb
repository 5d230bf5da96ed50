'Shell of the firmware unlock gate, finished in its own issue: it has no key and never returns OK
Public Class frmUnlock
    Inherits Form
End Class
