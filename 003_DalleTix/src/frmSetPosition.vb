''' <summary>
''' Set Position Counter: "P = n" (the field and its line come from frmMotionDialog).
''' </summary>
Public Class frmSetPosition
End Class
