''' <summary>
''' Set Counters (MAM panel): "C1 = n" (motor counts) and "C2 = n" (encoder counts), the changed
''' ones with Set Changes Only (the fields and their lines come from frmMotionDialog).
''' </summary>
Public Class frmSetMAMPosition
End Class
